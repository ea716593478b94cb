using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: Generar el Reporte de Inmunizaciones
	// 
	public class ExpGeneraReporteInmunizacionesCmd : AbstractCmd
	{
		CartillaVacunacionExtendedDto cartillavacunacionExtendedDto;
		private List<CartillaVacunacionExtendedDto> resultCartillaVacunacionExtendedDto;
		int iEsquemaVacunacion;
		string sCURPMenor;
		
		// 
		// Patron Command que solicita determinada operacion al negocio;
		// 
		public ExpGeneraReporteInmunizacionesCmd(CartillaVacunacionExtendedDto dto)
		{
			cartillavacunacionExtendedDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpGeneraReporteInmunizacionesCmd";
		}

		protected override string GetArgumentString()
		{
			return cartillavacunacionExtendedDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			return false;
		}

		// 
		// Metodo que realiza la validacion de los datos recibidos,
		// antes de llevar a cabo la operacion
		// 
		protected override bool IsValidInput()
		{
			return true;
		}
		
		
		// 
		// Metodo que realiza la operacion del reporte
		// 
		private bool GeneraReporte()
		{
			bool bSuccessful = false;
			CartillaVacunacionDao Dao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
			
			// The report result is kept as returned. It may be empty.
			resultCartillaVacunacionExtendedDto = Dao.SEARCH_NEW_REPORTE_INMUNIZACIONES(cartillavacunacionExtendedDto);
			bSuccessful = true;
			
			return bSuccessful;
		}
		
		// 
		// Metodo que sondea el Esquema de Vacunacion
		// 
		private bool EsquemaVacunacion()
		{
			bool bSuccessful = false;
			EsquemaVacunacionDao Dao = new EsquemaVacunacionDao(sqlConnection, sqlTransaction);
			sCURPMenor = cartillavacunacionExtendedDto.sCURPNino;
			// The scheme is looked up by the child's CURP alone and kept for
			// GetResultEsquemaVacunacion.
			iEsquemaVacunacion = Dao.GET_ESQUEMA_VACUNACION(sCURPMenor);
			bSuccessful = true;
			return bSuccessful;
		}
		

		// 
		// Metodo que realiza la operacion del reporte de 
		// Inmunizaciones de la Cartilla de Vacunacion
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = false;
			
			// The vaccination scheme is read first and the report afterwards. Both report true
			// once their queries return, so the validation error is only reached if that changes.
			if (EsquemaVacunacion())
			{
				if (GeneraReporte())
				{
					bSuccessful = true;
				}
			}
			
			// 
			// Retorno de resultado: si todo fue exitoso, debe retornar el valor verdadero
			// 
			if (!bSuccessful)
			{
				AddValidationError("El usuario tiene problemas con su ID.");
			}
			return bSuccessful;
		}

		public List<CartillaVacunacionExtendedDto> GetResult()
		{
			return resultCartillaVacunacionExtendedDto;
		}
		
		/// <summary>
		/// This stays 0 until PerformOperation has run.
		/// </summary>
		public int GetResultEsquemaVacunacion()
		{
			return iEsquemaVacunacion;
		}
	}
}

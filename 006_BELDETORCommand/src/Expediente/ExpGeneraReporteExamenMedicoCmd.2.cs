using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: Generar el Reporte Examen Medico
	// 
	public class ExpGeneraReporteExamenMedicoCmd : AbstractCmd
	{
		ExamenMedicoDto examenMedicoDto;
		private NinoExtendedDto resultNinosExtendedDto;
		/// <summary>
		/// The list starts empty so GetResultExamenMedico never returns null before
		/// PerformOperation runs.
		/// </summary>
		private List<ExamenMedicoExtendedDto> resultExamenMedicoDto = 
			new List<ExamenMedicoExtendedDto>();

		// 
		// Patron Command que solicita determinada operacion al negocio;
		// 
		public ExpGeneraReporteExamenMedicoCmd(ExamenMedicoDto dto)
		{
			examenMedicoDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpGeneraReporteExamenMedicoCmd";
		}

		protected override string GetArgumentString()
		{
			return examenMedicoDto.ToString();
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
		// Metodo que realiza la operacion en el Data Access Object; recibe el CURP, realiza la operacion,
		// y retorna los datos registrados
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = false;
			
			// The exam list is searched only after the child header exists, and both must succeed.
			if (BuscarMenor())
			{
				if (AsignaExamenMedico())
				{
					bSuccessful = true;
				}
			}

			// 
			// Retorno de resultado: si todo fue exitoso, debe retornar el valor verdadero
			// 
			return bSuccessful;
		}

		
		// 
		// Metodo que realiza la busqueda del Menor
		// 
		private bool BuscarMenor()
		{
			bool bSuccessful = false;
			ExamenMedicoDao Dao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
			
			resultNinosExtendedDto = Dao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);
			
			if (resultNinosExtendedDto != null)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		
		
		// 
		// Metodo que realiza la busqueda del Examen Medico
		//
		private bool AsignaExamenMedico()
		{
			bool bSuccessful = false;
			ExamenMedicoDao Dao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
			
			// This replaces the initial empty list with the DAO's result.
			resultExamenMedicoDto = Dao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedicoDto);
			
			// 
			// Validación de resultado, si no hay registros no se procesa
			// 
			if (resultExamenMedicoDto.Count > 0)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		public NinoExtendedDto GetResultNino()
		{
			return resultNinosExtendedDto;
		}
		
		public List<ExamenMedicoExtendedDto> GetResultExamenMedico()
		{
			return resultExamenMedicoDto;
		}
	}
}

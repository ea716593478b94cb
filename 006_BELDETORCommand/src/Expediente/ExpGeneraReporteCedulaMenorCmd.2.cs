using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;
using BELDETOR.Dto.Expediente;



namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: Generar el Reporte de Cédula de Incorporación de Menor
	// 
	public class ExpGeneraReporteCedulaMenorCmd : AbstractCmd
	{
        NinoDto ninoDto;
		// VARIABLES DEL LISTADO RESULTADO DEL PROCESO 
		private List<ReporteExpedienteCedulaMenorDto> listRepExpCedulaMenor =
		new List<ReporteExpedienteCedulaMenorDto>();
		private List<ReporteExpedienteCedulaMenorDto> listAutorizadosXCURP =
		new List<ReporteExpedienteCedulaMenorDto>();

		// 
		// Patron Command que solicita determinada operacion al negocio;
		// recibe los datos del menor
		// 
		public ExpGeneraReporteCedulaMenorCmd(NinoDto dto)
		{
			ninoDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpGeneraReporteCedulaMenorCmd";
		}

		protected override string GetArgumentString()
		{
			return ninoDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			// This only reads report data, so it runs without a transaction.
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
		// Metodo que realiza la operacion llamando a dos metodos 
		// uno por cada reporte que arma el resultado final
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = false;

			// Both lists are filled in order, and the second query runs only when the first
			// reports success. Any failure produces the single generic validation error below.
			if (ReporteCedula())
			{
				if (AutorizadosXCURP())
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
		
		
		// 
		// Metodo que realiza la operacion del reporte de la  
		// Cedula de Menor
		// 
		private bool ReporteCedula()
		{
			bool bSuccessful = false;
			NinoDao Dao = new NinoDao(sqlConnection, sqlTransaction);
			
			// This always reports true once the query returns, so an empty list still counts as
			// success.
			listRepExpCedulaMenor = Dao.SEARCH_REPORTE_EXP_CEDULA(ninoDto);
			
			bSuccessful = true;
			
			return bSuccessful;
		}
		
		// 
		// Metodo que realiza la operacion del reporte de las 
		// Personas Autorizadas por el CURP del menor
		// 
		private bool AutorizadosXCURP()
		{
			bool bSuccessful = false;
			NinoDao Dao = new NinoDao(sqlConnection, sqlTransaction);
			
			// The list of authorised persons is looked up by the child's CURP. Like ReporteCedula,
			// this reports true whatever the list holds.
			listAutorizadosXCURP = Dao.SEARCH_REPORTE_EXP_CEDULA_X_CURP(ninoDto);
			
			bSuccessful = true;
			return bSuccessful;
		}
		
		
		// 
		// Metodos que retornan los listados
		// 
		public List<ReporteExpedienteCedulaMenorDto> GetResultReporteCedula()
		{
			return listRepExpCedulaMenor;
		}
		
		public List<ReporteExpedienteCedulaMenorDto> GetResultAutorizadosXCURP()
		{
			return listAutorizadosXCURP;
		}

	}
}

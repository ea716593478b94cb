using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: REGISTRAR EXAMEN MÉDICO
	// 
	public class ExpRegistraExamenMedicoCmd : AbstractCmd
	{
		private ExamenMedicoDto examenMedDto;
		private List<ExamenMedicoExtendedDto> listExamenMedDto;

		// 
		// Patron Command que solicita determinada operacion al negocio;
		// 
		public ExpRegistraExamenMedicoCmd(ExamenMedicoDto dto)
		{
			examenMedDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpRegistraExamenMedicoCmd";
		}

		protected override string GetArgumentString()
		{
			return examenMedDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			// The search and the write share one transaction.
			return true;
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
		// Metodo que realiza la operacion en el Data Access Object; recibe el CURP
		// y el examenMedicoDto, primero realiza una búsqueda, y si no existe el registro
		// lo inserta, en otro caso, actualiza el registro
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = false;
			ExamenMedicoDao Dao = new ExamenMedicoDao(sqlConnection, sqlTransaction);

			// The search result is kept for GetResult, so it reflects the state before the insert
			// or update.
			listExamenMedDto = Dao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedDto);

			// An existing exam is updated only when exactly one is found. Zero results, or more
			// than one, lead to an insert.
			if (listExamenMedDto.Count == 1)
			{
					// The DAO's return values are not checked, so both branches report success.
					Dao.UPDATE_EXAMEN_MEDICO(examenMedDto);
				bSuccessful = true;
			} else
			{
						Dao.INSERT_EXAMEN_MEDICO(examenMedDto);
				bSuccessful = true;
			}
	
			return bSuccessful;
		}
		


		// 
		// Metodo que retorna el listado
		// 
		public List<ExamenMedicoExtendedDto> GetResult()
		{
			return listExamenMedDto;
		}
		
	}
}

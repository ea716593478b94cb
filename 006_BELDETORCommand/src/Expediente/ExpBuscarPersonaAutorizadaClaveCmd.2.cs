using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: BusquedaPersonaAutorizadaClave
	// 
	public class ExpBuscarPersonaAutorizadaClaveCmd : AbstractCmd
	{
		private PersonaAutorizadaDto personaAutorizadaDto;
		private PersonaAutorizadaDto resultPersonaAutorizadaDto;
		// 
		// Patron Command que solicita determinada operacion al negocio; recibe la persona autorizada a buscar
		// 
		public ExpBuscarPersonaAutorizadaClaveCmd(PersonaAutorizadaDto dto)
		{
			personaAutorizadaDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpBuscarPersonaAutorizadaClaveCmd";
		}

		// 
		// Metodo que establece los parametros recibidos del frontend
		// para posteriormente escribirlos en la bitacora del sistema
		// 
		protected override string GetArgumentString()
		{
			return personaAutorizadaDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			// This is a read-only lookup by key, so it runs without a transaction.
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
		// Metodo que realiza la operacion en el Data Access Object
		// 
		protected override bool PerformOperation()
		{
			bool successful = true;

			// 
			// Se inicializa el Dao de Persona Autorizada
			// 
			PersonaAutorizadaDao Dao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
			// The lookup result is stored for GetResultPersonaAutorizada. Success is returned
			// whether or not a record was found, so callers must check the result for null.
			resultPersonaAutorizadaDto = Dao.SEARCH_PERSONA_AUTORIZADA_BY_CLAVE(personaAutorizadaDto);
			return successful;
		}

		/// <summary>
		/// This returns null until PerformOperation has run.
		/// </summary>
		public PersonaAutorizadaDto GetResultPersonaAutorizada()
		{
			return resultPersonaAutorizadaDto;
		}
	}
}

using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: BusquedaPersonaAutorizadaPorNombre
	// 
	public class ExpBuscarPersonaAutorizadaCmd : AbstractCmd
	{
		private PersonaAutorizadaDto personaAutorizadaDto;
		private List<PersonaAutorizadaDto> listPersonaAutorizadaDto;
		// 
		// Patron Command que solicita determinada operacion al negocio; recibe la persona autorizada a buscar
		// 
		public ExpBuscarPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
		{
			personaAutorizadaDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			// This name, not the class name, is what the command reports as its identity.
			return "ExpedienteBuscarPersonaAutorizadaCmd";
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
			// This is a read-only search, so it runs without a transaction.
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
			// The list is stored for GetResultPersonaAutorizada. Success does not depend on how
			// many matches come back.
			listPersonaAutorizadaDto = Dao.SEARCH_PERSONA_AUTORIZADA(personaAutorizadaDto);
			return successful;
		}

		/// <summary>
		/// This returns null until PerformOperation has run.
		/// </summary>
		public List<PersonaAutorizadaDto> GetResultPersonaAutorizada()
		{
			return listPersonaAutorizadaDto;
		}
	}
}

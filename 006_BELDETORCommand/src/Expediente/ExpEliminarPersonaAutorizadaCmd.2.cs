using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: EliminacionDePersonaAutorizada
	// 
	public class ExpEliminarPersonaAutorizadaCmd : AbstractCmd
	{
		private PersonaAutorizadaDto personaAutorizadaDto;

		// 
		// Patron Command que solicita determinada operacion al negocio; recibe un objeto de tipo PersonaAutorizadaDto.
		// 
		public ExpEliminarPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
		{
			personaAutorizadaDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpEliminarPersonaAutorizadaCmd";
		}

		protected override string GetArgumentString()
		{
			return personaAutorizadaDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			return true;
		}

		// 
		// Metodo que realiza la validacion de los datos recibidos,
		// antes de llevar a cabo la operacion
		// 
		protected override bool IsValidInput()
		{
			// No checks are made here. The only failure path is the DAO result in
			// PerformOperation.
			return true;
		}

		// 
		// Metodo que realiza la operacion en el Data Access Object para
		// eliminar a la persona autorizada que se recibio; este metodo retorna
		// si la eliminacion fue exitosa
		// 
		protected override bool PerformOperation()
		{
			// The flag starts false, so only a confirmed delete reports success.
			bool bSuccessful = false;

			// 
			// Se inicializa el Dao de Persona Autorizada
			// 
			PersonaAutorizadaDao objDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
			// A false result from the DAO becomes a user-facing validation error. Because the
			// command is transactional, the failed attempt runs inside the same transaction as the
			// rest of the command.
			if (objDao.DELETE_PERSONA_AUTORIZADA(personaAutorizadaDto))
			{
				bSuccessful = true;
			}
			else
			{
				this.AddValidationError("Ocurrió un error al intertar eliminar el registro.");
				bSuccessful = false;
			}

			// 
			// Retorno de resultado: si todo fue exitoso, debe retornar el valor verdadero
			// 
			return bSuccessful;
		}
	}
}

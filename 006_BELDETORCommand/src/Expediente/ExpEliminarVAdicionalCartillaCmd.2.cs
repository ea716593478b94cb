using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: ELIMINACION DE VACUNA ADICIONAL EN CARTILLA
	// 
	public class ExpEliminarVAdicionalCartillaCmd : AbstractCmd
	{
		private CartillaVacunacionDto cartillaVacunacionDto;

		// 
		// Patron Command que solicita determinada operacion al negocio
		// 
		public ExpEliminarVAdicionalCartillaCmd(CartillaVacunacionDto dto)
		{
			cartillaVacunacionDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpEliminarVAdicionalCartillaCmd";
		}

		// 
		// Metodo que establece los parametros recibidos del frontend
		// para posteriormente escribirlos en la bitacora del sistema
		// 
		protected override string GetArgumentString()
		{
			return cartillaVacunacionDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			// The removal of the additional dose runs atomically with the command's other work.
			return true;
		}

		// 
		// Metodo que realiza la validacion de los datos recibidos,
		// antes de llevar a cabo la operacion
		// 
		protected override bool IsValidInput()
		{
			// No input checks are made before the delete.
			return true;
		}

		// 
		// Metodo que realiza la operacion en el Data Access Object
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = true;

			// 
			// Se inicializa el Dao de CartillaVacunacion
			// 
			CartillaVacunacionDao objDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
			// The DAO result is not checked, so this command always reports success once the call
			// returns.
			objDao.DELETE_VACUNA_CARTILLA_VACUNACION(cartillaVacunacionDto);

			return bSuccessful;
		}
	}
}

using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: ELIMINACION DE DOSIS DE LA CARTILLA DE VACUNACION
	// 
	public class ExpEliminarVacunaCartillaCmd : AbstractCmd
	{
		private CartillaVacunacionDto cartillaVacunacionDto;

		// 
		// Patron Command que solicita determinada operacion al negocio
		// 
		public ExpEliminarVacunaCartillaCmd(CartillaVacunacionDto dto)
		{
			cartillaVacunacionDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpEliminarVacunaCartillaCmd";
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
			// The update runs inside the command's transaction.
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
		// Metodo que realiza la operacion en el Data Access Object
		// 
		protected override bool PerformOperation()
		{
			// The flag starts false, so success needs an explicit true from the DAO.
			bool bSuccessful = false;

			//Se inicializa el Dao de CartillaVacunacion
			//
			CartillaVacunacionDao objDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
			// The dose is removed from the card by an update, not by a physical delete. A false
			// result becomes the validation error below.
			if (objDao.UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION(cartillaVacunacionDto) == true)
			{
				bSuccessful = true;
			}
			else
			{
				this.AddValidationError("No fue posible eliminar la vacuna.");
				bSuccessful = false;

			};

			return bSuccessful;
		}
	}
}

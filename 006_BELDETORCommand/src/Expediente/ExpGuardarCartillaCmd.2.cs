using BELDETOR.Dao;
using BELDETOR.Dto;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: ACTUALIZACIÓN DE CARTILLA DE VACUNACIÓN
	// 
	public class ExpGuardarCartillaCmd : AbstractCmd
	{
		private CartillaVacunacionDto cartillaVacunacionDto;

		// 
		// Patron Command que solicita determinada operacion al negocio; recibe la cartilla de vacunacion
		// 
		public ExpGuardarCartillaCmd(CartillaVacunacionDto dto)
		{
			cartillaVacunacionDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpGuardarCartillaCmd";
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
			// The card update runs inside the command's transaction.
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

		protected override bool PerformOperation()
		{
			// The flag starts false, so only a confirmed update reports success.
			bool bSuccessful = false;

			//Se inicializa el Dao de CartillaVacunacion
			//
			CartillaVacunacionDao objDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
			// A false result from the DAO becomes a user-facing validation error.
			if (objDao.UPDATE_CARTILLA_VACUNACION(cartillaVacunacionDto) == true)
			{
				bSuccessful = true;
			}
			else
			{
				this.AddValidationError("No fue posible guardar los cambios de la cartilla de vacunación.");
				bSuccessful = false;

			};

			return bSuccessful;
		}
	}
}

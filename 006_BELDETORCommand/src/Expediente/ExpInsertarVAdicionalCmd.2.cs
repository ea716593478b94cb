using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: INSERCIÓN DE NUEVA VACUNA ADICIONAL EN CARTILLA
	// 
	public class  ExpInsertarVAdicionalCmd : AbstractCmd
	{
		DosisDto dosisDto;
		CartillaVacunacionDto cartillaVacunacionDto;
		bool bNuevaDosis;

		// 
		// Patron Command que solicita determinada operacion al negocio;
		// recibe la dosis, la cartilla de vacunacion y si se crea una nueva dosis
		// 
		public ExpInsertarVAdicionalCmd(DosisDto dosisDto, CartillaVacunacionDto cartillaVacunacionDto, bool nuevaDosis)
		{
			this.dosisDto = dosisDto;
			this.cartillaVacunacionDto = cartillaVacunacionDto;
			bNuevaDosis = nuevaDosis;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpInsertarVAdicionalCmd";
		}

		// 
		// Metodo que establece los parametros recibidos del frontend
		// para posteriormente escribirlos en la bitacora del sistema
		// 
		protected override string GetArgumentString()
		{
			// All three arguments are concatenated for the log, including the new-dose flag.
			return dosisDto.ToString() + cartillaVacunacionDto.ToString() + bNuevaDosis.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			// The dose insert and the card insert share one transaction.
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
			bool bSuccessful = false;
			
			// A new dose is inserted only when the caller asks for one. Otherwise the dose is
			// expected to exist already.
			if (bNuevaDosis)
			{
				bSuccessful = CreadDosis();
			}
			
			// The card entry is created only when no new dose was needed or the dose was
			// inserted. The combined result decides success and the validation message.
			if (!bNuevaDosis || bSuccessful)
			{
				bSuccessful = CrearVacunaCartilla();
			}
			
			if (!bSuccessful)
			{
				this.AddValidationError("No se pudo crear la dosis en la cartilla de vacunación del niño seleccionado.");
			}

			return bSuccessful;
		}
		
		// 
		// Metodo que crea la dosis a Negocio para 
		// Guardar la Dosis
		// 
		private bool CreadDosis()
		{
			bool bSuccessful = false;
			DosisDao objDao = new DosisDao(sqlConnection, sqlTransaction);

			// The DAO's boolean becomes the return value.
			if (objDao.INSERT_DOSIS(dosisDto) == true)
			{
				bSuccessful = true;
			}
			else
			{
				bSuccessful = false;
			};
			return bSuccessful;
		}
		
		// 
		// Metodo que crea la vacuna en cartilla a Negocio 
		// para Guardar la Dosis en la cartilla
		// 
		private bool CrearVacunaCartilla()
		{
			bool bSuccessful = false;
			CartillaVacunacionDao objDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

			// The DAO's boolean decides whether the card entry was created.
			if (objDao.CREATE_VACUNA_CARTILLA_VACUNACION(cartillaVacunacionDto) == true)
			{
				bSuccessful = true;
			}
			else
			{
				bSuccessful = false;

			};
			return bSuccessful;
		}

	}
}

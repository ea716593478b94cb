using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: ELIMINACION DE DATOS EN LA PANTALLA TALLA Y PESO
	// 
	public class ExpEliminarNinoTallaPesoCmd : AbstractCmd
	{
		private NinoTallaPesoDto ninoTallaPesoDto;

		// 
		// Patron Command que solicita determinada operacion al negocio;
		// recibe la medicion de talla y peso seleccionada
		// 
		public ExpEliminarNinoTallaPesoCmd(NinoTallaPesoDto dto)
		{
			ninoTallaPesoDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpEliminarNinoTallaPesoCmd";
		}

		// 
		// Metodo que establece los parametros recibidos del frontend
		// para posteriormente escribirlos en la bitacora del sistema
		// 
		protected override string GetArgumentString()
		{
			return ninoTallaPesoDto.ToString();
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
			// This check runs inside the command's transaction and uses the same connection as the
			// delete.
			bool bIsValid = true;

			BitacoraEnviosDao objDaoBitacoraEnvios = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
			BitacoraEnviosDto objDto = new BitacoraEnviosDto();
			
			// sMesInfo is built as year plus a two-digit month (yyyyMM). A measurement dated in
			// March 2021 gives "202103" and one in October gives "202110". Months below 10 need
			// the leading zero so every key has six characters.
			if (ninoTallaPesoDto.dFechaMedicion.Month < 10)
			{
				objDto.sMesInfo =
			ninoTallaPesoDto.dFechaMedicion.Year.ToString()
			+ "0" + ninoTallaPesoDto.dFechaMedicion.Month.ToString();
			}
            else
			{
				objDto.sMesInfo =
			ninoTallaPesoDto.dFechaMedicion.Year.ToString()
			+ ninoTallaPesoDto.dFechaMedicion.Month.ToString();
			}
			
			// When the send log reports the measurement's month as closed, the deletion is refused
			// with a validation error and the input is reported as invalid.
			if (objDaoBitacoraEnvios.GET_ESTATUS_MES_ENVIO(objDto))
			{
				AddValidationError("No se pueden eliminar Registros de meses que ya han sido cerrados");
				bIsValid = false;
			}

			return bIsValid;
		}

		// 
		// Metodo que realiza la operacion en el Data Access Object
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = true;

			// 
			// Se inicializa el Dao de Nino Talla Peso
			// 
			NinoTallaPesoDao objDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
			// Success is reported whatever the DAO does with the delete, because its result is not
			// checked.
			objDao.DELETE_NINO_TALLA_PESO(ninoTallaPesoDto);

			return bSuccessful;
		}
	}
}

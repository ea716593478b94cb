using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los metodos para la logica de negocios del
	// Caso de Uso: REGISTRAR PESO - ALTURA DEL  NIÑO
	// 
	public class ExpInsertarNinoTallaPesoCmd : AbstractCmd
	{
		private NinoTallaPesoDto ninoTallaPesoDto;

		// 
		// Patron Command que solicita determinada operacion al negocio;
		// recibe la medicion de talla y peso a registrar
		// 
		public ExpInsertarNinoTallaPesoCmd(NinoTallaPesoDto dto)
		{
			ninoTallaPesoDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpInsertarNinoTallaPesoCmd";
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
			return true;
		}

		// 
		// Metodo que realiza la operacion en el Data Access Object; verifica que no
		// exista una medicion en la misma fecha y registra la talla y peso del niño
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = true;
			
			//
			//	Se inicializa el Dao de Nino Talla Peso
			//
			NinoTallaPesoDao objDao = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
			NinoTallaPesoDto objDto = new NinoTallaPesoDto();
			
			// The lookup for a measurement on the same date must come before the insert. If one
			// already exists, nothing is inserted and the user is told to pick another date or
			// edit the existing record. At most one measurement is kept per child per day.
			objDto = objDao.GET_FECHA_MEDICION(ninoTallaPesoDto);
			if (objDto != null)
			{
				this.AddValidationError("Ya existe una medición de peso y talla para el día seleccionado, seleccione otra fecha o modifique la medición existente.");
				bSuccessful = false;
			} else 
			 objDao.INSERT_NINO_TALLA_PESO(ninoTallaPesoDto);
			return bSuccessful;
		}
		


	}
}

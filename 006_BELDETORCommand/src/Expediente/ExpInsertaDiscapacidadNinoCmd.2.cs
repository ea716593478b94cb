using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: REGISTRO DE DISCAPACIDADES DEL NIÑO
	// 
	public class ExpInsertaDiscapacidadNinoCmd : AbstractCmd
	{
		/// <summary>
		/// The initial instance is replaced by the one passed to the constructor.
		/// </summary>
		DiscapacidadesNinoDto discapacidadesninoDto = new DiscapacidadesNinoDto();

		//
		// Patron Command que solicita determinada operacion al negocio; recibe
		// la discapacidad del niño a registrar
		// 
		public ExpInsertaDiscapacidadNinoCmd(DiscapacidadesNinoDto dtoDiscapacidadesNino)
		{
			discapacidadesninoDto = dtoDiscapacidadesNino;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpInsertaDiscapacidadNinoCmd";
		}

		protected override string GetArgumentString()
		{
			return discapacidadesninoDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
			// The insert runs inside the command's transaction.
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
		// Metodo que realiza la operacion en el Data Access Object; 
		// retorna si la insercion fue exitosa
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = false;

			// 
			// Se inicializa el Dao de DiscapacidadNino
			// 
			DiscapacidadNinoDao objDao = new DiscapacidadNinoDao(sqlConnection, sqlTransaction);
			// The DAO's boolean is returned directly, without adding a validation message on
			// failure.
			bSuccessful = objDao.INSERT_DISCAPACIDAD_NINO(discapacidadesninoDto);
			return bSuccessful;
		}
		



	}
}

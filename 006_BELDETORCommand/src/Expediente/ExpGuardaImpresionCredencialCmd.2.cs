using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: ImpresionDeCredencial
	// 
	public class ExpGuardaImpresionCredencialCmd : AbstractCmd
	{
		private CredencialDto credencialDto;
		private BitacoraDto bitacoraDto;

		// 
		// Patron Command que solicita determinada operacion al negocio; recibe la credencial y la bitacora
		// 
		public ExpGuardaImpresionCredencialCmd(CredencialDto dto, BitacoraDto dtoBitacora)
		{
			credencialDto = dto;
			bitacoraDto = dtoBitacora;
			bIsEncrypted = true;
		}
		
		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			return "ExpGuardaImpresionCredencialCmd";
		}

		// 
		// Metodo que establece los parametros recibidos del frontend
		// para posteriormente escribirlos en la bitacora del sistema
		// 
		protected override string GetArgumentString()
		{
			return credencialDto.ToString();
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
		// Metodo que realiza la operacion en el Data Access Object; recibe la credencial a actualizar
		// y retorna si se actualizo correctamente
		// 
		protected override bool PerformOperation()
		{
			bool lbSuccessful = true;

			// 
			// Se inicializan los Dao de Credencial y Bitacora
			// 
			CredencialDao lADao = new CredencialDao(sqlConnection, sqlTransaction);
			BitacoraDao objBitacora = new BitacoraDao(sqlConnection, sqlTransaction);
			String OID = "";

			// 
			// Se Registran los cambios en la credencial
			// 
			lADao.UPDATE_CREDENCIAL(credencialDto);

			//
			// Se genera OID = se llama al método de creacion de OID
			//
			OID = objBitacora.CREATE_OID();
			
			bitacoraDto.sOIDBitacora = OID;
			//
			// Se registra el movimiento en la bitacora
			// 
			objBitacora.INSERT_BITACORA(bitacoraDto);

			
			// Type 1 copies the photo to the insured record found through the child's NSS, and
			// type 2 copies it to the authorised person. Any other value updates only the
			// credential and the log.
			switch (credencialDto.iCveTipoPersona)
			
			{
					//
					//  Se Actualiza la tabla de aseguradidos
					//
				case 1 :
				{
					AseguradoDto objDto = new AseguradoDto();
					NinoDto ninoDto = new NinoDto();
					NinoDao objNinoDao = new NinoDao(sqlConnection, sqlTransaction);
					AseguradoDao objAseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

					//
					// Buscar al menor
					//
					ninoDto.sCURPNino = credencialDto.sCURPNino;
					ninoDto = objNinoDao.GET_NINO_BY_CURP(ninoDto);
					if (ninoDto != null)
					{
					// The DTO is reset before only the NSS and the photo are set.
					objDto.StartNullDto();
					//
					// Logica para actualizar los datos correspondientes
					//
					objDto.sNSS = ninoDto.sNSS;
					objDto.btFoto = credencialDto.btFoto;
					objAseguradoDao.UPDATE_ASEGURADO(objDto);
					}
					else
					{
						// No child exists for the credential's CURP, so the command reports
						// failure without a validation message.
						lbSuccessful = false;
					}
					break;
				}

					//
					//  Se Actualiza la tabla de personas autorizadas
					//
				case 2 :
				{
					PersonaAutorizadaDto personaAutorizadaDto = new PersonaAutorizadaDto();
					PersonaAutorizadaDao objPersonaAutorizadaDao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
					CredencialExtendedDto objCredExtDto = new CredencialExtendedDto();

					// The authorised person's key is resolved from the credential, and a null
					// result makes the command fail.
					objCredExtDto = lADao.GET_CLAVE_PERSONA_AUTORIZADA(credencialDto);
					if (objCredExtDto != null)
					{
						// The DTO is reset before only the key and the photo are set.
						personaAutorizadaDto.StartNullDto();
						//
						// Logica para actualizar los datos correspondientes
						//
						personaAutorizadaDto.sCvePersonaAutorizada = objCredExtDto.sCvePersonaAutorizada;
						personaAutorizadaDto.btFoto = credencialDto.btFoto;
						objPersonaAutorizadaDao.UPDATE_PERSONA_AUTORIZADA(personaAutorizadaDto);
					}
					else
					{
						lbSuccessful = false;
					}
					break;
				}
			}
			
			
			return lbSuccessful;
		}

	}
}

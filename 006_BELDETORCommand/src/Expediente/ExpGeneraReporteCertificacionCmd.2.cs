using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
namespace BELDETOR.Command.Expediente
{
	// 
	// Clase que contiene los métodos para la lógica de negocios del
	// Caso de Uso: Generar el Reporte de Certificacion de Vigencia de Derechos de Asegurado
	// 
	public class ExpGeneraReporteCertificacionCmd : AbstractCmd
	{
		SolicitudExtendedDto solicitudExtendedDto;
		private NinoExtendedDto resultNinosExtendedDto;
		private DelegacionDto resultDelegacionDto;
		private SubdelegacionDto resultSubdelegacionDto;
		private EmpresaAseguradoDto resultEmpreasAseguradoDto;
		private UnidadDto resultUnidadDto;


       
		/// <summary>
		/// These request DTOs are filled with keys just before each lookup. The results are kept in
		/// separate fields.
		/// </summary>
		private ExamenMedicoDto examenMedicoDto = new ExamenMedicoDto();
		private DelegacionDto delegacionDto = new DelegacionDto();
		private SubdelegacionDto subdelegacionDto = new SubdelegacionDto();
		private EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
		private UnidadDto unidadDto = new UnidadDto();
		
		// 
		// Patron Command que solicita determinada operacion al negocio;
		// 
		public ExpGeneraReporteCertificacionCmd(SolicitudExtendedDto dto)
		{
			solicitudExtendedDto = dto;
			bIsEncrypted = true;
		}

		// 
		// Metodo que establece el nombre del Command
		// 
		protected override string GetName()
		{
			// This name, not the class name, is what the command reports as its identity.
			return "InscripcionCertifiacionDeVigenciaCmd";
		}

		protected override string GetArgumentString()
		{
			return solicitudExtendedDto.ToString();
		}

		// 
		// Metodo que indica si la operacion debe ser atomica
		// 
		protected override bool IsTransactional()
		{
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
		// Metodo que realiza la operacion en el Data Access Object; recibe el CURP, realiza la operacion,
		// y retorna los datos registrados
		// 
		protected override bool PerformOperation()
		{
			bool bSuccessful = false;
			
			// The lookups run in a fixed chain and each one runs only when the previous one found
			// a record. The order matters because BuscarRegistroPatronal reads the NSS from the
			// child found by BuscarMenor. If any link finds nothing, the command fails without a
			// validation message, and later results stay null.
			if (BuscarMenor())
			{
				if (BuscarDelegacion())
				{
					if (BuscarSubdelegacion())
					{
						if (BuscarRegistroPatronal())
						{
							if (BuscarNombreDirectora())
							{
								bSuccessful = true;
							}
						}
					}
					
				}
			}

			// 
			// Retorno de resultado: si todo fue exitoso, debe retornar el valor verdadero
			// 
			return bSuccessful;
		}

		
		// 
		// Metodo que realiza la busqueda del Menor
		// recibe la CURP del menor
		// 
		private bool BuscarMenor()
		{
			bool bSuccessful = false;
			ExamenMedicoDao Dao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
			
			// Only the CURP is copied into the request. The child header is looked up by that key
			// alone.
			examenMedicoDto.sCURPNino = solicitudExtendedDto.sCURPNino;
			resultNinosExtendedDto = Dao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);
			
			if (resultNinosExtendedDto != null)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		// 
		// Metodo que realiza la busqueda de la Delegación
		// recibe la CveDelegación
		// 
		private bool BuscarDelegacion()
		{
			bool bSuccessful = false;
			DelegacionDao Dao = new DelegacionDao(sqlConnection, sqlTransaction);
			
			delegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
			resultDelegacionDto = Dao.GET_DELEGACION(delegacionDto);
			
			if (resultDelegacionDto != null)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		// 
		// Metodo que realiza la busqueda de la subdelegacion
		// recibe la CveDelegación / CveSubdelegación
		// 
		private bool BuscarSubdelegacion()
		{
			bool bSuccessful = false;
			SubdelegacionDao Dao = new SubdelegacionDao(sqlConnection, sqlTransaction);
			
			// A subdelegation is identified by both the delegation key and the subdelegation key.
			subdelegacionDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
			subdelegacionDto.sCveSubdelegacion = solicitudExtendedDto.sCveSubdelegacion;
			resultSubdelegacionDto = Dao.GET_SUBDELEGACION(subdelegacionDto);
			
			if (resultSubdelegacionDto != null)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		// 
		// Metodo que realiza la busqueda del registro patronal
		// recibe el NSS
		//
		private bool BuscarRegistroPatronal()
		{
			bool bSuccessful = false;
			EmpresaAseguradoDao Dao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
			
			// The NSS comes from the child record, not from the request. This step must therefore
			// follow a successful BuscarMenor.
			empresaAseguradoDto.sNSS = resultNinosExtendedDto.sNSS;
			resultEmpreasAseguradoDto = Dao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);
			
			if (resultEmpreasAseguradoDto != null)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		// 
		// Metodo que realiza la busqueda del nombre de la directora
		// recibe la CveDelegación / Número Unidad
		//
		private bool BuscarNombreDirectora()
		{
			bool bSuccessful = false;
			UnidadDao Dao = new UnidadDao(sqlConnection, sqlTransaction);
			
			unidadDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
			// The unit is looked up by delegation key plus unit number.
			unidadDto.sCveNumeroUnidad = solicitudExtendedDto.sNumeroUnidad;
			resultUnidadDto = Dao.GET_UNIDAD_BY_KEY(unidadDto);
			
			if (resultUnidadDto != null)
			{
				bSuccessful = true;
			}
               
			else bSuccessful = false;
			
			return bSuccessful;
		}
		
		/// <summary>
		/// The getters return null for any lookup that the chain did not reach or that found
		/// nothing.
		/// </summary>
		public NinoExtendedDto GetResultNino()
		{
			return resultNinosExtendedDto;
		}
		
		public DelegacionDto GetResultDelegacion()
		{
			return resultDelegacionDto;
		}
		
		public SubdelegacionDto GetResultSubdelegacion()
		{
			return resultSubdelegacionDto;
		}
		
		public EmpresaAseguradoDto GetResultRegistroPatronal()
		{
			return resultEmpreasAseguradoDto;
		}
		
		public UnidadDto GetResultNombreDirectora()
		{
			return resultUnidadDto;
		}
	}
}

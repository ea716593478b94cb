/*
 * Carries one row of a population-control indicator report: sala identifiers and description,
 * sixteen integer counters in prog, reales and acum variants, and the delegation, unit and
 * consulted month as strings. Values arrive through the properties or the copy constructor and
 * leave through ToString as a pipe-delimited line in field-declaration order. No totals or ratios
 * are computed here; the class only stores and prints what callers set.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
	public class ReporteIndicadoresDto: AbstractDto
	{
		#region Atributos
		 private string scvenumerosala = "";
		 private string scvetiposala = "";
		 private string sdescripcionsala = "";
		 /// <summary>
		 /// All counters are plain int and start at 0, so an unset counter cannot be told apart
		 /// from a real zero in ToString output.
		 /// </summary>
		 private int icapacidadinstalada = 0;
		 private int ipoblacionninos = 0;
		 private int ipoblacionninas = 0;
		 /// <summary>
		 /// iasistenciasprog and iasistenciasreales sit beside the days counters, but no difference
		 /// or ratio between any of them is derived in this class.
		 /// </summary>
		 private int iasistenciasprog = 0;
		 private int iasistenciasreales = 0;
		 private int idiaslaboradosreales = 0;
		 private int idiaslaboradosprog = 0;
		 private int isolpendientesaseg = 0;
		 private int isolpendientesimss = 0;
		 private int imadresimss = 0;
		 private int ipadresimss = 0;
		 private int ihijosimss = 0;
		 /// <summary>
		 /// The four acum counters are stored independently; nothing here derives them from the
		 /// non-accumulated counters, so callers have to fill them consistently.
		 /// </summary>
		 private int idiaslaboradosprogacum = 0;
		 private int idiaslaboradosrealesacum = 0;
		 private int iasistenciasprogacum = 0;
		 private int iasistenciasrealesacum = 0;
		 private string scvedelegacion = "";
		 private string scvenumerounidad = "";
		 /// <summary>
		 /// Month of the query kept as text; no format is checked here.
		 /// </summary>
		 private string smesconsulta = "";
		#endregion

		#region Constructores
		/// <summary>
		/// Leaves every field at its initializer: empty strings and zero counters.
		/// </summary>
		public ReporteIndicadoresDto()
		{ 
	
		}


		/// <summary>
		/// Copies all twenty-two fields from dto by reading its private fields; a null dto throws
		/// NullReferenceException on the first read.
		/// </summary>
		public ReporteIndicadoresDto( ReporteIndicadoresDto dto)
		{						
			this.scvenumerosala = dto.scvenumerosala;
			this.scvetiposala = dto.scvetiposala;
			this.sdescripcionsala = dto.sdescripcionsala;
			this.icapacidadinstalada = dto.icapacidadinstalada;
			this.ipoblacionninos = dto.ipoblacionninos;
			this.ipoblacionninas = dto.ipoblacionninas;
			this.iasistenciasprog = dto.iasistenciasprog;
			this.iasistenciasreales = dto.iasistenciasreales;
			this.idiaslaboradosreales = dto.idiaslaboradosreales;
			this.idiaslaboradosprog = dto.idiaslaboradosprog;
			this.isolpendientesaseg = dto.isolpendientesaseg;
			this.isolpendientesimss = dto.isolpendientesimss;
			this.imadresimss = dto.imadresimss;
			this.ipadresimss = dto.ipadresimss;
			this.ihijosimss = dto.ihijosimss;
			this.idiaslaboradosprogacum = dto.idiaslaboradosprogacum;
			this.idiaslaboradosrealesacum = dto.idiaslaboradosrealesacum;
			this.iasistenciasprogacum = dto.iasistenciasprogacum;
			this.iasistenciasrealesacum = dto.iasistenciasrealesacum;
			this.scvedelegacion = dto.scvedelegacion;
			this.scvenumerounidad = dto.scvenumerounidad;
			this.smesconsulta = dto.smesconsulta;
		}

		#endregion

		#region Accesadores
		public string sCveNumeroSala
		{
			set{ scvenumerosala = value; }  
			get{ return scvenumerosala;}
		}
		public string sCveTipoSala
		{
			set{ scvetiposala = value; }  
			get{ return scvetiposala;}
		}
		public string sDescripcionSala
		{
			set{ sdescripcionsala = value; }  
			get{ return sdescripcionsala;}
		}
		public int iCapacidadInstalada
		{
			set{ icapacidadinstalada = value; }  
			get{ return icapacidadinstalada;}
		}
		public int iPoblacionNinos
		{
			set{ ipoblacionninos = value; }  
			get{ return ipoblacionninos;}
		}
		public int iPoblacionNinas
		{
			set{ ipoblacionninas = value; }  
			get{ return ipoblacionninas;}
		}
		/// <summary>
		/// The property keeps the casing iAsistenciAsProg. It backs iasistenciasprog, and ToString
		/// prints it in the seventh slot.
		/// </summary>
		public int iAsistenciAsProg
		{
			set{ iasistenciasprog = value; }  
			get{ return iasistenciasprog;}
		}
		public int iAsistenciasReales
		{
			set{ iasistenciasreales = value; }  
			get{ return iasistenciasreales;}
		}
		public int iDiasLaboradosReales
		{
			set{ idiaslaboradosreales = value; }  
			get{ return idiaslaboradosreales;}
		}
		public int iDiasLaboradosProg
		{
			set{ idiaslaboradosprog = value; }  
			get{ return idiaslaboradosprog;}
		}
		public int iSolPendientesAseg
		{
			set{ isolpendientesaseg = value; }  
			get{ return isolpendientesaseg;}
		}
		/// <summary>
		/// iSolPendientesDRARONO, iMadresDRARONO, iPadresDRARONO and iHijosDRARONO are backed
		/// by isolpendientesimss, imadresimss, ipadresimss and ihijosimss. Search by both names
		/// when tracing a value.
		/// </summary>
		public int iSolPendientesDRARONO
		{
			set{ isolpendientesimss = value; }  
			get{ return isolpendientesimss;}
		}
		public int iMadresDRARONO
		{
			set{ imadresimss = value; }  
			get{ return imadresimss;}
		}
		public int iPadresDRARONO
		{
			set{ ipadresimss = value; }  
			get{ return ipadresimss;}
		}
		public int iHijosDRARONO
		{
			set{ ihijosimss = value; }  
			get{ return ihijosimss;}
		}
		public int iDiasLaboradosProgAcum
		{
			set{ idiaslaboradosprogacum = value; }  
			get{ return idiaslaboradosprogacum;}
		}
		public int iDiasLaboradosRealesAcum
		{
			set{ idiaslaboradosrealesacum = value; }  
			get{ return idiaslaboradosrealesacum;}
		}
		public int iAsistenciasProgAcum
		{
			set{ iasistenciasprogacum = value; }  
			get{ return iasistenciasprogacum;}
		}
		public int iAsistenciasRealesAcum
		{
			set{ iasistenciasrealesacum = value; }  
			get{ return iasistenciasrealesacum;}
		}
		public string sCveDelegacion
		{
			set{ scvedelegacion = value; }  
			get{ return scvedelegacion;}
		}
		public string sCveNumeroUnidad
		{
			set{ scvenumerounidad = value; }  
			get{ return scvenumerounidad;}
		}
		public string sMesConsulta
		{
			set{ smesconsulta = value; }  
			get{ return smesconsulta;}
		}
		#endregion
		/// <summary>
		/// Emits twenty-two values after the base text, each followed by a pipe, in
		/// field-declaration order: three sala strings, sixteen counters, then delegation, unit and
		/// month. Consumers that split on the pipe depend on this order, including days reales
		/// before days prog in slots nine and ten. A fresh instance yields the base text, then
		/// "|||", sixteen "0|" and "|||".
		/// </summary>
		public override string ToString()
		{
			string salida = "";
			salida += base.ToString();
			salida = salida + this.sCveNumeroSala + "|";
			salida = salida + this.sCveTipoSala + "|";
			salida = salida + this.sDescripcionSala + "|";
			salida = salida + this.iCapacidadInstalada + "|";
			salida = salida + this.iPoblacionNinos  + "|";
			salida = salida + this.iPoblacionNinas  + "|";
			salida = salida + this.iAsistenciAsProg  + "|";
			salida = salida + this.iAsistenciasReales  + "|";
			salida = salida + this.iDiasLaboradosReales  + "|";
			salida = salida + this.iDiasLaboradosProg  + "|";
			salida = salida + this.iSolPendientesAseg  + "|";
			salida = salida + this.iSolPendientesDRARONO  + "|";
			salida = salida + this.iMadresDRARONO  + "|";
			salida = salida + this.iPadresDRARONO  + "|";
			salida = salida + this.iHijosDRARONO  + "|";
			salida = salida + this.iDiasLaboradosProgAcum  + "|";
			salida = salida + this.iDiasLaboradosRealesAcum  + "|";
			salida = salida + this.iAsistenciasProgAcum  + "|";
			salida = salida + this.iAsistenciasRealesAcum  + "|";
			salida = salida + this.sCveDelegacion + "|";
			salida = salida + this.sCveNumeroUnidad + "|";
			salida = salida + this.sMesConsulta + "|";
			return salida;
		}
	}
}

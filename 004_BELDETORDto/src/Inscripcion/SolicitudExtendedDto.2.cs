/*
 * Extends SolicitudDto with names, status, unit, delegation, locality and room data, cancellation
 * details, insured-person contact data and tutor values, each kept in a private field behind a
 * matching property. A parameterless instance starts with empty strings, zeros, DateTime.Now for
 * the birth and drop dates, and DateTime.MinValue for the expiry date. The copy constructor clones
 * every field declared here plus nine inherited members. ToString appends 33 of those members
 * after the base text. StartNullDto sets most reference and nullable members to null, resets the
 * expiry date, then calls the base. EncBajaProgramacionDto holds an instance of this type as its
 * Solicitud.
 */
using System;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Dto.Inscripcion
{
    public class SolicitudExtendedDto
        : SolicitudDto
    {
        private String sapellidoPaterno = "";       
        private String sapellidoMaterno = "";  
        private String snombre = "";   
        /// <summary>
        /// Nullable but starts at 0, not null; StartNullDto is what sets it to null.
        /// </summary>
        private Int32? icveEstatus2 = 0;  
        private String sfolio = "";   
        /// <summary>
        /// Captures the clock at construction; unlike dfechaVencimiento, StartNullDto does not
        /// reset it.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;  
        private String sedad = ""; 
        private int idiasHabilesParaCumplir4Anios = 0;   
        private String scveDelegacion = "";
        private String snumeroUnidad = "";
        private String scveEsquema = "";
        private String scveLocalidad = "";
        private String snombreUnidad = "";
        private Int32? iestatusUnidad = 0;
        private String smesCierre = "";
        /// <summary>
        /// The only 64-bit counter here; StartNullDto leaves it untouched because a long cannot
        /// hold null.
        /// </summary>
        private long icountSalas = 0;
        private String sultimoMesInscrito = "";
        private String snss = "";

        private String scveSubdelegacion = "";
        private String sdescripcionSala = "";
	
        /// <summary>
        /// iconsecutivo and dfechaBaja are value types and also keep their values through
        /// StartNullDto.
        /// </summary>
        private Int32 iconsecutivo = 0;
        private DateTime dfechaBaja = DateTime.Now;
        private String scveTipoBaja = "";

        private String snombreDelegacion = "";
        private String snombreLocalidad = "";
        private String sfolioIxdeVio = "";
	
        private String snombreMedioCancelacion = "";
        private String snombreEstatusAlCancelar = "";
        private String snSSAsegurado = "";
        private String snombreAsegurado = "";
        private String snombreMotivoCancelacion = "";
        private String snombreMedioGenerado = "";

        private String stelefonoAsegurado = "";
        private String scorreoElectronicoAsegurado = "";
        /// <summary>
        /// Starts at DateTime.MinValue instead of Now, and StartNullDto puts it back to MinValue,
        /// so a fresh instance and a nulled one agree on this field.
        /// </summary>
        private DateTime dfechaVencimiento = DateTime.MinValue;

        /// <summary>
        /// Nullable room key starting at 0; it is printed as the last segment of ToString.
        /// </summary>
        private Int32? icveNumeroSala = 0;
        private String stipotutor = "";
        
        private String scurpasegurado = "";
        private Int32 itipoTutor = 0;
	


        /// <summary>
        /// Leaves all fields at their initializers after the SolicitudDto parameterless constructor
        /// runs.
        /// </summary>
        public SolicitudExtendedDto()
        {

        }

        /// <summary>
        /// Copy constructor.
        /// </summary>
        public SolicitudExtendedDto(SolicitudExtendedDto dto)
        {
            // Fields of this class are copied first, grouped differently from their declaration
            // order. Since dto is dereferenced here, a null argument throws NullReferenceException
            // on this first read.
            sapellidoPaterno    = dto.sapellidoPaterno;
            sapellidoMaterno    = dto.sapellidoMaterno;
            snombre             = dto.snombre;
            icveEstatus2        = dto.icveEstatus2;
            scveDelegacion      = dto.scveDelegacion;
            snumeroUnidad       = dto.snumeroUnidad;
            scveEsquema         = dto.scveEsquema;
            scveLocalidad       = dto.scveLocalidad;
            snombreUnidad       = dto.snombreUnidad;
            iestatusUnidad      = dto.iestatusUnidad;
            smesCierre          = dto.smesCierre;
            icountSalas         = dto.icountSalas;
            sultimoMesInscrito  = dto.sultimoMesInscrito;
            snss                = dto.snss;

            scveSubdelegacion   = dto.scveSubdelegacion;
            sdescripcionSala    = dto.sdescripcionSala;
            iconsecutivo        = dto.iconsecutivo;
            dfechaBaja          = dto.dfechaBaja;
            scveTipoBaja        = dto.scveTipoBaja;

            snombreDelegacion   = dto.snombreDelegacion;
            snombreLocalidad    = dto.snombreLocalidad;
            sfolioIxdeVio= dto.sfolioIxdeVio;
	
            snombreMedioCancelacion = dto.snombreMedioCancelacion;
            snombreEstatusAlCancelar = dto.snombreEstatusAlCancelar;
            snSSAsegurado       = dto.snSSAsegurado;
            snombreAsegurado    = dto.snombreAsegurado;
            snombreMotivoCancelacion = dto.snombreMotivoCancelacion;
            // This line goes through the property instead of the field; sNombreMedioGenerado only
            // wraps snombreMedioGenerado, so the copied value is the same.
            sNombreMedioGenerado = dto.sNombreMedioGenerado;

            stelefonoAsegurado  = dto.stelefonoAsegurado;
            scorreoElectronicoAsegurado= dto.scorreoElectronicoAsegurado;
            dfechaVencimiento   = dto.dfechaVencimiento;
            
            icveNumeroSala      = dto.icveNumeroSala;
            sfolio              = dto.sfolio;
            dfechaNacimiento    = dto.dfechaNacimiento;
            sedad               = dto.sedad;
            idiasHabilesParaCumplir4Anios = dto.idiasHabilesParaCumplir4Anios;
            stipotutor          = dto.stipotutor;
            scurpasegurado      = dto.scurpasegurado;
            itipoTutor          = dto.itipoTutor;


            //Atributos base
            siAnio = dto.siAnio;
            // Together with siAnio above, these are the nine inherited members carried over.
            // Because no base(dto) call is made, any other SolicitudDto state keeps what its
            // parameterless constructor set.
            dcFolio = dto.dcFolio;
            sCURPNino = dto.sCURPNino;
            dFechaEmision = dto.dFechaEmision;

            dFechaProbableInscripcion = dto.dFechaProbableInscripcion;
            dFechaOrientacionInicial = dto.dFechaOrientacionInicial;
            sObservaciones = dto.sObservaciones;
            iCveEstatus = dto.iCveEstatus;
            dFechaInscripcion = dto.dFechaInscripcion;
        }

        /// <summary>
        /// Properties are plain pass-throughs to the fields above, with no checks, so they accept
        /// null or any value of their type.
        /// </summary>
        public String sApellidoPaterno { get => sapellidoPaterno; set => sapellidoPaterno = value; }
        public String sApellidoMaterno { get => sapellidoMaterno; set => sapellidoMaterno = value; }
        public String sNombre { get => snombre; set => snombre = value; }
        public Int32? iCveEstatus2 { get => icveEstatus2; set => icveEstatus2 = value; }
        public String sFolio { get => sfolio; set => sfolio = value; }
        public DateTime dFechaNacimiento { get => dfechaNacimiento; set => dfechaNacimiento = value; }
        public String sEdad { get => sedad; set => sedad = value; }

       /// <summary>
       /// Stored exactly as assigned; nothing in this class computes it from dFechaNacimiento.
       /// </summary>
       public int iDiasHabilesParaCumplir4Anios { get => idiasHabilesParaCumplir4Anios; set => idiasHabilesParaCumplir4Anios = value; }
        public string sCveDelegacion { get => scveDelegacion; set => scveDelegacion = value; }

        public string sNumeroUnidad { get => snumeroUnidad; set => snumeroUnidad = value; }

        public string sCveEsquema { get => scveEsquema; set => scveEsquema = value; }
        public string sCveLocalidad { get => scveLocalidad; set => scveLocalidad = value; }

        public string sNombreUnidad { get => snombreUnidad; set => snombreUnidad = value; }
        public int? iEstatusUnidad { get => iestatusUnidad; set => iestatusUnidad = value; }

        public string sMesCierre { get => smesCierre; set => smesCierre = value; }

        public long iCountSalas { get => icountSalas; set => icountSalas = value; }

        public string sUltimoMesInscrito { get => sultimoMesInscrito; set => sultimoMesInscrito = value; }

        public string sNSS { get => snss; set => snss = value; }

        public string sCveSubdelegacion { get => scveSubdelegacion; set => scveSubdelegacion = value; }
        public string sDescripcionSala { get => sdescripcionSala; set => sdescripcionSala = value; }
        public int iConsecutivo { get => iconsecutivo; set => iconsecutivo = value; }
        public DateTime dFechaBaja { get => dfechaBaja; set => dfechaBaja = value; }
        public string sCveTipoBaja { get => scveTipoBaja; set => scveTipoBaja = value; }
        public string sNombreDelegacion { get => snombreDelegacion; set => snombreDelegacion = value; }
        public string sNombreLocalidad { get => snombreLocalidad; set => snombreLocalidad = value; }
        public string sFolioIxdeVio { get => sfolioIxdeVio; set => sfolioIxdeVio = value; }
       public string sNombreMedioCancelacion { get => snombreMedioCancelacion; set => snombreMedioCancelacion = value; }
        public string sNombreEstatusAlCancelar { get => snombreEstatusAlCancelar; set => snombreEstatusAlCancelar = value; }
        public string sNSSAsegurado { get => snSSAsegurado; set => snSSAsegurado = value; }
        public string sNombreAsegurado { get => snombreAsegurado; set => snombreAsegurado = value; }
        public string sNombreMotivoCancelacion { get => snombreMotivoCancelacion; set => snombreMotivoCancelacion = value; }
        public string sNombreMedioGenerado { get => snombreMedioGenerado; set => snombreMedioGenerado = value; }

        public string sTelefonoAsegurado { get => stelefonoAsegurado; set => stelefonoAsegurado = value; }
        public string sCorreoElectronicoAsegurado { get => scorreoElectronicoAsegurado; set => scorreoElectronicoAsegurado = value; }

        public DateTime dFechaVencimiento { get => dfechaVencimiento; set => dfechaVencimiento = value; }

        public int? iCveNumeroSala { get => icveNumeroSala; set => icveNumeroSala = value; }

       
        public string sTipoTutor { get => stipotutor; set => stipotutor = value; }
        public string sCURPAsegurado { get => scurpasegurado; set => scurpasegurado = value; }

       public int iTipoTutor { get => itipoTutor; set => itipoTutor = value; }

       /// <summary>
       /// Produces the base ToString text followed, with no separator between them, by 33 members
       /// of this class, each closed by '|'. dFechaNacimiento, sEdad,
       /// iDiasHabilesParaCumplir4Anios, sTipoTutor, sCURPAsegurado and iTipoTutor are not written.
       /// Two instances that differ only in those members print the same text.
       /// </summary>
       public override string ToString()
        {
            String sDto = "";
            sDto = sDto + base.ToString();

            sDto = sDto + sApellidoPaterno + "|";
            sDto = sDto + sApellidoMaterno + "|";
            sDto = sDto + sNombre + "|";
            // A null iCveEstatus2, as after StartNullDto, yields an empty segment, since
            // Nullable<T>.ToString returns an empty string when it has no value.
            sDto = sDto + iCveEstatus2.ToString()+ "|";
            sDto = sDto + sFolio + "|";

            sDto = sDto + sCveDelegacion + "|";

            sDto = sDto + sNumeroUnidad + "|";
            sDto = sDto + sCveEsquema + "|";
            sDto = sDto + sCveLocalidad + "|";

            sDto = sDto + sNombreUnidad + "|";
            sDto = sDto + iEstatusUnidad.ToString() + "|";

            sDto = sDto + sMesCierre + "|";
            sDto = sDto + iCountSalas.ToString() + "|";

            sDto = sDto + sUltimoMesInscrito + "|";
            sDto = sDto + sNSS + "|";

            sDto = sDto + sCveSubdelegacion + "|";
            sDto = sDto + sDescripcionSala + "|";
            sDto = sDto + iConsecutivo.ToString() + "|";
            // DateTime.ToString() uses the current culture, so the text of this segment depends on
            // machine settings.
            sDto = sDto + dFechaBaja.ToString() + "|";
            sDto = sDto + sCveTipoBaja + "|";
            // From here on some fields are read directly instead of through their properties; the
            // values written are identical either way.
            sDto = sDto + snombreDelegacion + "|";
            sDto = sDto + snombreLocalidad + "|";
            sDto = sDto + sfolioIxdeVio + "|";
            sDto = sDto + snombreMedioCancelacion + "|";
            sDto = sDto + snombreEstatusAlCancelar + "|";
            sDto = sDto + snSSAsegurado + "|";
            sDto = sDto + snombreAsegurado + "|";
            sDto = sDto + snombreMotivoCancelacion + "|";
            sDto = sDto + sNombreMedioGenerado + "|";
            sDto = sDto + stelefonoAsegurado + "|";
            sDto = sDto + scorreoElectronicoAsegurado + "|";
            // A MinValue expiry prints as the formatted DateTime.MinValue, never as an empty
            // segment.
            sDto = sDto + dfechaVencimiento.ToString() + "|";
            // Final segment: an icveNumeroSala of 12 ends the text with '12|', and a null one ends
            // it with just '|'.
            sDto = sDto + icveNumeroSala.ToString() +"|";
            return sDto;
        }

        /// <summary>
        /// Sets every listed string and nullable int to null, puts dfechaVencimiento back to
        /// DateTime.MinValue, and calls base.StartNullDto() last. Members not listed keep their
        /// current values: dFechaNacimiento, sEdad, iDiasHabilesParaCumplir4Anios, iCountSalas,
        /// iConsecutivo, dFechaBaja, sTipoTutor, sCURPAsegurado and iTipoTutor.
        /// </summary>
        public override void StartNullDto()
        {
            
            sApellidoPaterno = null;
            sApellidoMaterno = null;
            sNombre = null;
            iCveEstatus2 = null;
            sFolio = null;

            sCveDelegacion = null;

            sNumeroUnidad = null;
            sCveEsquema = null;
            sCveLocalidad = null;

            sNombreUnidad = null;
            iEstatusUnidad = null;

            sMesCierre = null;
            sUltimoMesInscrito = null;
            sNSS = null;

            sCveSubdelegacion = null;
            sDescripcionSala = null;
            
            sCveTipoBaja = null;
            snombreDelegacion = null;
            snombreLocalidad = null;
            sfolioIxdeVio = null;

            snombreMedioCancelacion = null;
            snombreEstatusAlCancelar = null;
            snSSAsegurado = null;
            snombreAsegurado = null;
            snombreMotivoCancelacion = null;
            sNombreMedioGenerado = null;

            stelefonoAsegurado = null;
            scorreoElectronicoAsegurado = null;
            // DateTime cannot be null, so the expiry date is reset to MinValue, the same value a
            // new instance starts with.
            dfechaVencimiento = DateTime.MinValue;
            icveNumeroSala = null;
            // Runs only after all members of this class have been cleared.
            base.StartNullDto();
        }

    }
}

/*
 * Holds one pending request as flat data on AbstractDto. It keeps a folio, the child's CURP and
 * name, the insured person's NSS and name, a work schedule, home and work addresses and phones,
 * three dates, delegation and unit keys, a nullable becario flag, two further folios, an attention
 * room and an e-mail. Each member is a private field with a matching pass-through property.
 * Instances come from the parameterless constructor (empty strings, DateTime.Now dates, bBecario
 * false), the 20-argument constructor or the copy constructor. ToString appends all 20 members
 * after the base text, and StartNullDto nulls everything except the three dates.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class SolicitudPendienteDto : AbstractDto
    {
        private String sfolio = "";
        private String scurpNino = "";
        private String snombreNino = "";  
        private String snss = "";
        private String snombreAsegurado = "";
        private String shorarioTrabajo = "";
        private String sdomParticular = "";
        private String sdomLaboral = "";
        private String stelParticular = "";
        private String stelLaboral = "";
        /// <summary>
        /// The three date fields capture DateTime.Now at construction, and StartNullDto does not
        /// touch them.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;
        private DateTime dfechaSolInscripcion = DateTime.Now;
        private DateTime dfechaProbIngreso = DateTime.Now;
        private String scveDelegacion = "";
        private String snumeroUnidad = "";
        /// <summary>
        /// Nullable, yet starts at false, and the full constructor takes only a non-nullable bool,
        /// so it becomes null only through the property or StartNullDto.
        /// </summary>
        private Boolean? bbecario = false;
        private String sfolioInternet = "";
        private String sfolioIxdeVio = "";
        private String ssalaAtencion = "";
        private String scorreoElectronico = "";

        /// <summary>
        /// Leaves every field at its initializer after AbstractDto's parameterless constructor
        /// runs.
        /// </summary>
        public SolicitudPendienteDto()
        {

        }

        /// <summary>
        /// Sets all 20 fields from arguments taken in field declaration order, storing each value
        /// as given, null strings included. The parameter names equal the field names, so each
        /// assignment needs 'this.' to reach the field. Without it, the parameter would be assigned
        /// to itself and the field would keep its initializer.
        /// </summary>
        public SolicitudPendienteDto(String sfolio, String scurpNino, String snombreNino, String snss, String snombreAsegurado
                                ,String shorarioTrabajo, String sdomParticular, String sdomLaboral
                                ,String stelParticular, String stelLaboral, DateTime dfechaNacimiento, DateTime dfechaSolInscripcion
                                ,DateTime dfechaProbIngreso, String scveDelegacion, String snumeroUnidad, Boolean bbecario
                                ,String sfolioInternet, String sfolioIxdeVio, String ssalaAtencion, String scorreoElectronico)
                        
        {
            this.sfolio                     = sfolio;
            this.scurpNino                  = scurpNino;
            this.snombreNino                = snombreNino;
            this.snss                       = snss;
            this.snombreAsegurado           = snombreAsegurado;
	        this.shorarioTrabajo            = shorarioTrabajo;
            this.sdomParticular             = sdomParticular;
            this.sdomLaboral                = sdomLaboral;
	        this.stelParticular             = stelParticular;
            this.stelLaboral                = stelLaboral;
            this.dfechaNacimiento           = dfechaNacimiento;
            this.dfechaSolInscripcion       = dfechaSolInscripcion;
            this.dfechaProbIngreso          = dfechaProbIngreso;
            this.scveDelegacion             = scveDelegacion;
            this.snumeroUnidad              = snumeroUnidad;
            // The bool argument is widened to bool?, so this constructor never leaves bBecario
            // null.
            this.bbecario                   = bbecario;
            this.sfolioInternet             = sfolioInternet;
            this.sfolioIxdeVio      = sfolioIxdeVio;
	        this.ssalaAtencion              = ssalaAtencion;
            this.scorreoElectronico         = scorreoElectronico;

        }

        /// <summary>
        /// Copies all 20 fields of this class from dto; nothing declared in AbstractDto is copied
        /// here. A null dto throws NullReferenceException on the first read.
        /// </summary>
        public SolicitudPendienteDto(SolicitudPendienteDto dto)
        {
            sfolio = dto.sfolio;
            scurpNino = dto.scurpNino;
            snombreNino = dto.snombreNino;
	        snss = dto.snss;
            snombreAsegurado = dto.snombreAsegurado;
	        shorarioTrabajo = dto.shorarioTrabajo;
            sdomParticular = dto.sdomParticular;
            sdomLaboral = dto.sdomLaboral;
            stelParticular = dto.stelParticular;
            stelLaboral = dto.stelLaboral;
            dfechaNacimiento = dto.dfechaNacimiento;
            dfechaSolInscripcion = dto.dfechaSolInscripcion;
	        dfechaProbIngreso = dto.dfechaProbIngreso;
            scveDelegacion = dto.scveDelegacion;
            snumeroUnidad = dto.snumeroUnidad;
            bbecario = dto.bbecario;
            sfolioInternet = dto.sfolioInternet;
            sfolioIxdeVio = dto.sfolioIxdeVio;
            ssalaAtencion = dto.ssalaAtencion;
            scorreoElectronico = dto.scorreoElectronico;

        }

        /// <summary>
        /// Pass-through properties with no checks; any string property here accepts null.
        /// </summary>
        public String sFolio { get => sfolio; set => sfolio = value; }
        public String sCURPNino { get => scurpNino; set => scurpNino = value; }
        public String sNombreNino { get => snombreNino; set => snombreNino = value; }
        public String sNSS { get => snss; set => snss = value; }
        public String sNombreAsegurado { get => snombreAsegurado; set => snombreAsegurado = value; }
        public String sHorarioTrabajo { get => shorarioTrabajo; set => shorarioTrabajo = value; }
        public String sDomParticular { get => sdomParticular; set => sdomParticular = value; }
        public String sDomLaboral { get => sdomLaboral; set => sdomLaboral = value; }
        public String sTelParticular { get => stelParticular; set => stelParticular = value; }
        public String sTelLaboral { get => stelLaboral; set => stelLaboral = value; }
        public DateTime dFechaNacimiento { get => dfechaNacimiento; set => dfechaNacimiento = value; }
        public DateTime dFechaSolInscripcion { get => dfechaSolInscripcion; set => dfechaSolInscripcion = value; }
        public DateTime dFechaProbIngreso { get => dfechaProbIngreso; set => dfechaProbIngreso = value; }
        public String sCveDelegacion { get => scveDelegacion; set => scveDelegacion = value; }

        public String sNumeroUnidad { get => snumeroUnidad; set => snumeroUnidad = value; }
        public Boolean? bBecario { get => bbecario; set => bbecario = value; }
        public String sFolioInternet { get => sfolioInternet; set => sfolioInternet = value; }
        public String sFolioIxdeVio { get => sfolioIxdeVio; set => sfolioIxdeVio = value; }

        public String sSalaAtencion { get => ssalaAtencion; set => ssalaAtencion = value; }

        public String sCorreoElectronico { get => scorreoElectronico; set => scorreoElectronico = value; }

       /// <summary>
       /// Writes the base ToString text followed directly by the 20 members in declaration order,
       /// each ending in '|'. After StartNullDto, every string segment is empty, and only the three
       /// date segments still show text.
       /// </summary>
       public override string ToString()
        {
            String sDto = "";
            sDto = sDto + base.ToString();
            sDto = sDto + sFolio + "|";
            sDto = sDto + sCURPNino + "|";
            sDto = sDto + sNombreNino + "|";
            sDto = sDto + sNSS + "|";
            sDto = sDto + sNombreAsegurado + "|";
            sDto = sDto + sHorarioTrabajo + "|";
            sDto = sDto + sDomParticular + "|";
            sDto = sDto + sDomLaboral + "|";
            sDto = sDto + sTelParticular + "|";
            sDto = sDto + sTelLaboral + "|";
            // The three date segments use DateTime.ToString() with the current culture's default
            // format.
            sDto = sDto + dFechaNacimiento.ToString() + "|";
            sDto = sDto + dFechaSolInscripcion.ToString() + "|";
            sDto = sDto + dFechaProbIngreso.ToString() + "|";
            sDto = sDto + sCveDelegacion + "|";
            sDto = sDto + sNumeroUnidad + "|";
            // A bBecario of true prints 'True|', and a null one prints just '|', because
            // Nullable<bool>.ToString returns an empty string without a value.
            sDto = sDto + bBecario.ToString() + "|";
            sDto = sDto + sFolioInternet + "|";
            sDto = sDto + sFolioIxdeVio + "|";
            sDto = sDto + sSalaAtencion + "|";
            // The final segment also ends in '|', so splitting the appended part on '|' yields 21
            // pieces, the last one empty.
            sDto = sDto + sCorreoElectronico + "|";
            return sDto;
        }

        /// <summary>
        /// Nulls the 17 string and nullable members; the three DateTime fields cannot be null and
        /// keep their values. This override does not call base.StartNullDto().
        /// </summary>
        public override void StartNullDto()
        {
            sFolio = null;
            sCURPNino = null;
            sNombreNino = null;
            sNSS = null;
            sNombreAsegurado = null;
            sHorarioTrabajo = null;
            sDomParticular = null;
            sDomLaboral = null;
            sTelParticular = null;
            sTelLaboral = null;
            sCveDelegacion = null;
            sNumeroUnidad = null;
            // bBecario is nullable, so it is cleared too; ToString then prints an empty segment
            // for it.
            bBecario = null;
            sFolioInternet = null;
            sFolioIxdeVio = null;
            sSalaAtencion = null;
            sCorreoElectronico = null;
        }


    }
}

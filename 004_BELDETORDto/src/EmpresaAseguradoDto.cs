/*
 * Holds nineteen values on top of AbstractDto: sNSS, an employer registration, a job, a business
 * name, address parts, working hours, phone and extension, sMatricula, sCveModalidad, two numeric
 * place codes, observations and a send flag. Values come in through a nineteen-argument
 * constructor, a copy constructor or the properties, and none of these check anything. ToString
 * writes them after the base text in declaration order, each ending in '|'. StartNullDto sets all
 * nineteen to null, so the object goes from empty defaults to null values.
 */
using System;

namespace BELDETOR.Dto
{
    public class EmpresaAseguradoDto : AbstractDto
    {
        /// <summary>
        /// Strings start empty, the two codes start at 0 and the flag starts at false, so no value
        /// is null until StartNullDto or a setter stores null.
        /// </summary>
        private String snss = "";
        private String sregistroPatronal = "";
        private String spuesto = "";
        private String srazonSocial = "";
        private String scalle = "";
        private String snumeroExterior = "";
        private String snumeroInterior = "";
        private String scolonia = "";
        private String scodigoPostal = "";
        /// <summary>
        /// Working hours are free text; nothing parses them or checks that the start comes before
        /// the end.
        /// </summary>
        private String shorarioTrabajoInicio = "";
        private String shorarioTrabajoFin = "";
        private String stelefono = "";
        private String sexts = "";
        private String smatricula = "";
        private String scveModalidad = "";
        /// <summary>
        /// Int16 keeps these codes between -32768 and 32767. A wider value must be narrowed to
        /// short by the caller before it can be stored.
        /// </summary>
        private Nullable<Int16> sicveMunicipio = 0;
        private Nullable<Int16> sicveEntidadFederativa = 0;
        private String shorarioObservaciones = "";
        /// <summary>
        /// Holds three states: true, false, or null after StartNullDto or a null assignment.
        /// </summary>
        private Nullable<Boolean> benviar = false;

        /// <summary>
        /// Leaves every field at its initializer value.
        /// </summary>
        public EmpresaAseguradoDto()
        {
        }

        /// <summary>
        /// Arguments map one to one, in order, onto the fields, and strings are stored as given,
        /// null included.
        /// </summary>
        public EmpresaAseguradoDto(String snss, String sregistroPatronal, String spuesto, String srazonSocial, String scalle,
            String snumeroExterior, String snumeroInterior, String scolonia, String scodigoPostal, String shorarioTrabajoInicio, 
            String shorarioTrabajoFin, String stelefono, String sexts, String smatricula, String scveModalidad, 
            Int16 sicveMunicipio, Int16 sicveEntidadFederativa, String shorarioObservaciones, Boolean benviar)
        {
            this.snss = snss;
            this.sregistroPatronal = sregistroPatronal;
            this.spuesto = spuesto;
            this.srazonSocial = srazonSocial;
            this.scalle = scalle;
            this.snumeroExterior = snumeroExterior;
            this.snumeroInterior = snumeroInterior;
            this.scolonia = scolonia;
            this.scodigoPostal = scodigoPostal;
            this.shorarioTrabajoInicio = shorarioTrabajoInicio;
            this.shorarioTrabajoFin = shorarioTrabajoFin;
            this.stelefono = stelefono;
            this.sexts = sexts;
            this.smatricula = smatricula;
            this.scveModalidad = scveModalidad;
            // The municipio, entidad and enviar arguments are plain Int16 and Boolean, so this
            // constructor always leaves those fields non-null. Only the setters or StartNullDto
            // can make them null.
            this.sicveMunicipio = sicveMunicipio;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
            this.shorarioObservaciones = shorarioObservaciones;
            this.benviar = benviar;
        }

        /// <summary>
        /// Reads the private fields of Dto directly; a null Dto throws NullReferenceException on
        /// the first read.
        /// </summary>
        public EmpresaAseguradoDto(EmpresaAseguradoDto Dto)
        {
            this.snss = Dto.snss;
            this.sregistroPatronal = Dto.sregistroPatronal;
            this.spuesto = Dto.spuesto;
            this.srazonSocial = Dto.srazonSocial;
            this.scalle = Dto.scalle;
            this.snumeroExterior = Dto.snumeroExterior;
            this.snumeroInterior = Dto.snumeroInterior;
            this.scolonia = Dto.scolonia;
            this.scodigoPostal = Dto.scodigoPostal;
            this.shorarioTrabajoInicio = Dto.shorarioTrabajoInicio;
            this.shorarioTrabajoFin = Dto.shorarioTrabajoFin;
            this.stelefono = Dto.stelefono;
            this.sexts = Dto.sexts;
            this.smatricula = Dto.smatricula;
            this.scveModalidad = Dto.scveModalidad;
            this.sicveMunicipio = Dto.sicveMunicipio;
            this.sicveEntidadFederativa = Dto.sicveEntidadFederativa;
            this.shorarioObservaciones = Dto.shorarioObservaciones;
            this.benviar = Dto.benviar;
        }

        #region Propiedades - Miembros Públicos

        /// <summary>
        /// The properties below pass values straight to and from their fields, with no validation
        /// or trimming.
        /// </summary>
        public System.String sNSS
        {
            get
            {
                return this.snss;
            }
            set
            {
                this.snss = value;
            }
        }

        public System.String sRegistroPatronal
        {
            get
            {
                return this.sregistroPatronal;
            }
            set
            {
                this.sregistroPatronal = value;
            }
        }

        public System.String sPuesto
        {
            get
            {
                return this.spuesto;
            }
            set
            {
                this.spuesto = value;
            }
        }

        public System.String sRazonSocial
        {
            get
            {
                return this.srazonSocial;
            }
            set
            {
                this.srazonSocial = value;
            }
        }

        public System.String sCalle
        {
            get
            {
                return this.scalle;
            }
            set
            {
                this.scalle = value;
            }
        }

        public System.String sNumeroExterior
        {
            get
            {
                return this.snumeroExterior;
            }
            set
            {
                this.snumeroExterior = value;
            }
        }

        public System.String sNumeroInterior
        {
            get
            {
                return this.snumeroInterior;
            }
            set
            {
                this.snumeroInterior = value;
            }
        }

        public System.String sColonia
        {
            get
            {
                return this.scolonia;
            }
            set
            {
                this.scolonia = value;
            }
        }

        public System.String sCodigoPostal
        {
            get
            {
                return this.scodigoPostal;
            }
            set
            {
                this.scodigoPostal = value;
            }
        }

        public System.String sHorarioTrabajoInicio
        {
            get
            {
                return this.shorarioTrabajoInicio;
            }
            set
            {
                this.shorarioTrabajoInicio = value;
            }
        }

        public System.String sHorarioTrabajoFin
        {
            get
            {
                return this.shorarioTrabajoFin;
            }
            set
            {
                this.shorarioTrabajoFin = value;
            }
        }

        public System.String sTelefono
        {
            get
            {
                return this.stelefono;
            }
            set
            {
                this.stelefono = value;
            }
        }

        public System.String sExts
        {
            get
            {
                return this.sexts;
            }
            set
            {
                this.sexts = value;
            }
        }

        public System.String sMatricula
        {
            get
            {
                return this.smatricula;
            }
            set
            {
                this.smatricula = value;
            }
        }

        public System.String sCveModalidad
        {
            get
            {
                return this.scveModalidad;
            }
            set
            {
                this.scveModalidad = value;
            }
        }

        /// <summary>
        /// A fresh object holds 0 here; null only appears through this setter or StartNullDto.
        /// </summary>
        public Nullable<Int16> siCveMunicipio
        {
            get
            {
                return this.sicveMunicipio;
            }
            set
            {
                this.sicveMunicipio = value;
            }
        }

        public Nullable<Int16> siCveEntidadFederativa
        {
            get
            {
                return this.sicveEntidadFederativa;
            }
            set
            {
                this.sicveEntidadFederativa = value;
            }
        }

        public System.String sHorarioObservaciones
        {
            get
            {
                return this.shorarioObservaciones;
            }
            set
            {
                this.shorarioObservaciones = value;
            }
        }

        public Nullable<bool> bEnviar
        {
            get
            {
                return this.benviar;
            }
            set
            {
                this.benviar = value;
            }
        }

        #endregion
        #region Funciones - Miembros Públicos

        /// <summary>
        /// Columns follow the constructor's argument order. A fresh object adds fifteen empty
        /// columns, then "0|0|" for the two codes, an empty column for sHorarioObservaciones and
        /// "False|" for bEnviar, so the text ends "|0|0||False|".
        /// </summary>
        public override System.String ToString()
        {
            string svalue = "";
            svalue += base.ToString();
            svalue = svalue + this.sNSS + '|';
            svalue = svalue + this.sRegistroPatronal + '|';
            svalue = svalue + this.sPuesto + '|';
            svalue = svalue + this.sRazonSocial + '|';
            svalue = svalue + this.sCalle + '|';
            svalue = svalue + this.sNumeroExterior + '|';
            svalue = svalue + this.sNumeroInterior + '|';
            svalue = svalue + this.sColonia + '|';
            svalue = svalue + this.sCodigoPostal + '|';
            svalue = svalue + this.sHorarioTrabajoInicio + '|';
            svalue = svalue + this.sHorarioTrabajoFin + '|';
            svalue = svalue + this.sTelefono + '|';
            svalue = svalue + this.sExts + '|';
            svalue = svalue + this.sMatricula + '|';
            svalue = svalue + this.sCveModalidad + '|';
            // A null code appends nothing, leaving an empty column.
            svalue = svalue + this.siCveMunicipio + '|';
            svalue = svalue + this.siCveEntidadFederativa + '|';
            svalue = svalue + this.sHorarioObservaciones + '|';
            // A bool prints as "True" or "False", and null prints as an empty column.
            svalue = svalue + this.bEnviar + '|';
            return svalue;
        }

        /// <summary>
        /// After this call ToString adds nineteen bare '|' characters after the base text, since
        /// every value here is then null.
        /// </summary>
        public override void StartNullDto()
        {
            this.sNSS = null;
            this.sRegistroPatronal = null;
            this.sPuesto = null;
            this.sRazonSocial = null;
            this.sCalle = null;
            this.sNumeroExterior = null;
            this.sNumeroInterior = null;
            this.sColonia = null;
            this.sCodigoPostal = null;
            this.sHorarioTrabajoInicio = null;
            this.sHorarioTrabajoFin = null;
            this.sTelefono = null;
            this.sExts = null;
            this.sMatricula = null;
            this.sCveModalidad = null;
            this.siCveMunicipio = null;
            this.siCveEntidadFederativa = null;
            this.sHorarioObservaciones = null;
            this.bEnviar = null;
        }
        #endregion
    }
}

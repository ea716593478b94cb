/*
 * Holds one academic entry for a person: an integer key, the person's key string, a from/to date
 * range, two free-text strings and two short codes. Instances are built empty, from eight explicit
 * values in field order, or as copies. ToString appends all eight values after the base text.
 * StartNullDto clears only the two text fields, because the other members have non-nullable types.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad PersonalDatosAcademicos.
    ///</summary>

    public class PersonalDatosAcademicosDto : AbstractDto
    {
        private int icveDatoAcademico;
        private string scurp;
        /// <summary>
        /// The default constructor fills both period dates from separate DateTime.Now calls. The
        /// "to" date can therefore be a few ticks later than the "from" date.
        /// </summary>
        private DateTime dperiodoDesde;
        private DateTime dperiodoHasta;
        private string scarrera;
        private string sinstitucion;
        /// <summary>
        /// Both short codes default to 0. Their type allows values from -32768 to 32767.
        /// </summary>
        private short sicveTipoDocumento;
        private short siestatus;

        /// <summary>
        /// Strings start as "" and numbers at 0, so a fresh instance prints no null segments.
        /// </summary>
        public PersonalDatosAcademicosDto()
        {
            this.icveDatoAcademico = 0;
            this.scurp = "";
            this.dperiodoDesde = System.DateTime.Now;
            this.dperiodoHasta = System.DateTime.Now;
            this.scarrera = "";
            this.sinstitucion = "";
            this.sicveTipoDocumento = 0;
            this.siestatus = 0;
        }

        /// <summary>
        /// Parameters map one-to-one onto the fields in declaration order. Nothing checks that
        /// dperiodoDesde is not after dperiodoHasta.
        /// </summary>
        public PersonalDatosAcademicosDto(int icveDatoAcademico, string scurp, DateTime dperiodoDesde, DateTime dperiodoHasta, string scarrera, string sinstitucion, short sicveTipoDocumento, short siestatus)
        {
            this.icveDatoAcademico = icveDatoAcademico;
            this.scurp = scurp;
            this.dperiodoDesde = dperiodoDesde;
            this.dperiodoHasta = dperiodoHasta;
            this.scarrera = scarrera;
            this.sinstitucion = sinstitucion;
            this.sicveTipoDocumento = sicveTipoDocumento;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// Every member is a string or a value type, so the copy is independent of the source
        /// afterwards. A null dto throws NullReferenceException.
        /// </summary>
        public PersonalDatosAcademicosDto(PersonalDatosAcademicosDto dto)
        {
            this.icveDatoAcademico = dto.icveDatoAcademico;
            this.scurp = dto.scurp;
            this.dperiodoDesde = dto.dperiodoDesde;
            this.dperiodoHasta = dto.dperiodoHasta;
            this.scarrera = dto.scarrera;
            this.sinstitucion = dto.sinstitucion;
            this.sicveTipoDocumento = dto.sicveTipoDocumento;
            this.siestatus = dto.siestatus;
        }

        #region Getters Y Setter

        public int iCveDatoAcademico
        {
            get
            {
                return this.icveDatoAcademico;
            }
            set
            {
                this.icveDatoAcademico = value;
            }
        }

        public string sCurp
        {
            get
            {
                return this.scurp;
            }
            set
            {
                this.scurp = value;
            }
        }

        public DateTime dPeriodoDesde
        {
            get
            {
                return this.dperiodoDesde;
            }
            set
            {
                this.dperiodoDesde = value;
            }
        }

        public DateTime dPeriodoHasta
        {
            get
            {
                return this.dperiodoHasta;
            }
            set
            {
                this.dperiodoHasta = value;
            }
        }

        public string sCarrera
        {
            get
            {
                return this.scarrera;
            }
            set
            {
                this.scarrera = value;
            }
        }

        public string sInstitucion
        {
            get
            {
                return this.sinstitucion;
            }
            set
            {
                this.sinstitucion = value;
            }
        }

        public short siCveTipoDocumento
        {
            get
            {
                return this.sicveTipoDocumento;
            }
            set
            {
                this.sicveTipoDocumento = value;
            }
        }

        public short siEstatus
        {
            get
            {
                return this.siestatus;
            }
            set
            {
                this.siestatus = value;
            }
        }

        #endregion

        /// <summary>
        /// Each of the eight values is followed by "|". Dates use the current culture's full
        /// date-and-time form. For example, key 1 with everything else at defaults gives the base
        /// text, then "1||", then two timestamps, then "|||0|0|".
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.iCveDatoAcademico.ToString() + "|";
            sDatos = sDatos + this.sCurp + "|";
            sDatos = sDatos + this.dPeriodoDesde.ToString() + "|";
            sDatos = sDatos + this.dPeriodoHasta.ToString() + "|";
            sDatos = sDatos + this.sCarrera + "|";
            sDatos = sDatos + this.sInstitucion + "|";
            sDatos = sDatos + this.siCveTipoDocumento.ToString() + "|";
            sDatos = sDatos + this.siEstatus.ToString() + "|";
            return sDatos;
        }

        /// <summary>
        /// Only sCarrera and sInstitucion become null. The key, scurp, dates and codes keep their
        /// values. After this call, those two segments print as empty between pipes.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCarrera = null;
            this.sInstitucion = null;
        }
    }
}

/*
 * Holds one complementary-training entry: an integer key, the person's key string, a from/to date
 * range, course and place text, an hour count and two short codes. Instances are built empty, from
 * eight explicit values, or as copies. ToString appends all nine values, pipe-terminated, after
 * the base text. StartNullDto clears only the course and place strings.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad PersonalDatosComplementarios.
    ///</summary>

    public class PersonalDatosComplementariosDto : AbstractDto
    {
        private int icveDatoComplementario;
        private string scurp;
        /// <summary>
        /// The default constructor never assigns the two dates, so they stay at default(DateTime),
        /// which is 0001-01-01 00:00:00.
        /// </summary>
        private DateTime dperiodoDesde;
        private DateTime dperiodoHasta;
        private string scurso;
        private string slugar;
        /// <summary>
        /// A signed 16-bit count, so at most 32767 hours can be stored.
        /// </summary>
        private short sihoras;
        private short sicveTipoDocumento;        
        private short siestatus;

        /// <summary>
        /// Course and place are set through their property setters and the other fields directly.
        /// Both routes just store the value.
        /// </summary>
        public PersonalDatosComplementariosDto()
        {
            this.icveDatoComplementario = 0;
            this.scurp = "";
            this.sCurso = "";
            this.sLugar = "";
            this.siHoras = 0;
            this.sicveTipoDocumento = 0;            
            this.siestatus = 0;
        }

        /// <summary>
        /// This constructor has eight parameters for nine fields. siestatus is not among them and
        /// keeps its default of 0. The parameter sicveDocumento fills sicveTipoDocumento.
        /// </summary>
        public PersonalDatosComplementariosDto(int icveDatoComplementario, string scurp, DateTime dperiodoDesde, DateTime dperiodoHasta, string scurso, string slugar, short sihoras, short sicveDocumento)
        {
            this.icveDatoComplementario = icveDatoComplementario;
            this.scurp = scurp;
            this.dPeriodoDesde = dperiodoDesde;
            this.dPeriodoHasta = dperiodoHasta;
            this.sCurso = scurso;
            this.sLugar = slugar;
            this.siHoras = sihoras;
            this.sicveTipoDocumento = sicveDocumento;            
        }

        /// <summary>
        /// Unlike the explicit-value constructor, this copies all nine fields, including siestatus.
        /// A null dto throws NullReferenceException.
        /// </summary>
        public PersonalDatosComplementariosDto(PersonalDatosComplementariosDto dto)
        {
            this.icveDatoComplementario = dto.icveDatoComplementario;
            this.scurp = dto.scurp;
            this.dPeriodoDesde = dto.dperiodoDesde;
            this.dPeriodoHasta = dto.dperiodoHasta;
            this.sCurso = dto.scurso;
            this.sLugar = dto.slugar;
            this.siHoras = dto.sihoras;
            this.sicveTipoDocumento = dto.sicveTipoDocumento;            
            this.siestatus = dto.siestatus;
        }

        #region Getters Y Setter

        public int iCveDatoComplementario
        {
            get
            {
                return this.icveDatoComplementario;
            }
            set
            {
                this.icveDatoComplementario = value;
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

        public string sCurso
        {
            get
            {
                return this.scurso;
            }
            set
            {
                this.scurso = value;
            }
        }

        public string sLugar
        {
            get
            {
                return this.slugar;
            }
            set
            {
                this.slugar = value;
            }
        }

        public short siHoras
        {
            get
            {
                return this.sihoras;
            }
            set
            {
                this.sihoras = value;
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

        /// <summary>
        /// The only member that the explicit-value constructor does not set. Assign it here after
        /// construction when it matters.
        /// </summary>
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
        /// A default instance prints the base text followed by "0||", two 0001-01-01 timestamps in
        /// the current culture's format, and then "|||0|0|0|".
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.iCveDatoComplementario.ToString() + "|";
            sDatos = sDatos + this.sCurp + "|";
            sDatos = sDatos + this.dPeriodoDesde.ToString() + "|";
            sDatos = sDatos + this.dPeriodoHasta.ToString() + "|";
            sDatos = sDatos + this.sCurso + "|";
            sDatos = sDatos + this.sLugar + "|";
            sDatos = sDatos + this.siHoras.ToString() + "|";
            sDatos = sDatos + this.siCveTipoDocumento.ToString() + "|";            
            sDatos = sDatos + this.siEstatus.ToString() + "|";

            return sDatos;
        }

        /// <summary>
        /// The key, scurp, dates, hours and codes are untouched. Only the two text fields become
        /// null and then print as empty segments.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCurso = null;
            this.sLugar = null;
        }
    }

}

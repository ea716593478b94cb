/*
 * Holds one work-experience entry for a person: an integer key, the person's key string, a from/to
 * date range, company, position, duties, reference and phone text, and a status. Instances are
 * built empty, from ten explicit values, or as copies. ToString appends all ten values,
 * pipe-terminated, after the base text. StartNullDto clears the five free-text fields.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad PersonalExperienciaProfesional.
    ///</summary>

    public class PersonalExperienciaProfesionalDto : AbstractDto
    {
        private int icveExperienciaProfesional;
        private string scurp;
        /// <summary>
        /// The default constructor leaves both dates unassigned, so they hold default(DateTime),
        /// which is 0001-01-01 00:00:00.
        /// </summary>
        private DateTime dperiodoDesde;
        private DateTime dperiodoHasta;
        private string scompania;
        private string spuesto;
        private string sfunciones;
        private string sreferencia;
        private string stelefono;
        /// <summary>
        /// A non-nullable short starting at 0. StartNullDto cannot clear it.
        /// </summary>
        private short siestatus;

        /// <summary>
        /// Strings start as "" and numbers at 0. Only the two dates fall back to the type default.
        /// </summary>
        public PersonalExperienciaProfesionalDto()
        {
            this.icveExperienciaProfesional = 0;
            this.scurp = "";
            this.scompania = "";
            this.spuesto = "";
            this.sfunciones = "";
            this.sreferencia = "";
            this.stelefono = "";
            this.siestatus = 0;
        }

        /// <summary>
        /// All ten fields are set in declaration order, including siestatus. Nothing checks the
        /// date range or the phone format.
        /// </summary>
        public PersonalExperienciaProfesionalDto(int icveExperienciaProfesional, string scurp, DateTime dperiodoDesde, DateTime dperiodoHasta, string scompania, string spuesto, string sfunciones, string sreferencia, string stelefono, short siestatus)
        {
            this.icveExperienciaProfesional = icveExperienciaProfesional;
            this.scurp = scurp;
            this.dperiodoDesde = dperiodoDesde;
            this.dperiodoHasta = dperiodoHasta;
            this.scompania = scompania;
            this.spuesto = spuesto;
            this.sfunciones = sfunciones;
            this.sreferencia = sreferencia;
            this.stelefono = stelefono;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// The fields are strings and value types, so the copy is independent once made. A null dto
        /// throws NullReferenceException.
        /// </summary>
        public PersonalExperienciaProfesionalDto(PersonalExperienciaProfesionalDto dto)
        {
            this.icveExperienciaProfesional = dto.icveExperienciaProfesional;
            this.scurp = dto.scurp;
            this.dperiodoDesde = dto.dperiodoDesde;
            this.dperiodoHasta = dto.dperiodoHasta;
            this.scompania = dto.scompania;
            this.spuesto = dto.spuesto;
            this.sfunciones = dto.sfunciones;
            this.sreferencia = dto.sreferencia;
            this.stelefono = dto.stelefono;
            this.siestatus = dto.siestatus;
        }

        #region Getters Y Setter

        public int iCveExperienciaProfesional
        {
            get
            {
                return this.icveExperienciaProfesional;
            }
            set
            {
                this.icveExperienciaProfesional = value;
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

        public string sCompania
        {
            get
            {
                return this.scompania;
            }
            set
            {
                this.scompania = value;
            }
        }

        public string sPuesto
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

        public string sFunciones
        {
            get
            {
                return this.sfunciones;
            }
            set
            {
                this.sfunciones = value;
            }
        }

        public string sReferencia
        {
            get
            {
                return this.sreferencia;
            }
            set
            {
                this.sreferencia = value;
            }
        }

        /// <summary>
        /// Free text. It is printed as stored, with no normalisation.
        /// </summary>
        public string sTelefono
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
        /// the current culture's format, and then "||||||0|".
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.iCveExperienciaProfesional.ToString() + "|";
            sDatos = sDatos + this.sCurp + "|";
            sDatos = sDatos + this.dPeriodoDesde.ToString() + "|";
            sDatos = sDatos + this.dPeriodoHasta.ToString() + "|";
            sDatos = sDatos + this.sCompania + "|";
            sDatos = sDatos + this.sPuesto + "|";
            sDatos = sDatos + this.sFunciones + "|";
            sDatos = sDatos + this.sReferencia + "|";
            sDatos = sDatos + this.sTelefono + "|";
            sDatos = sDatos + this.siEstatus.ToString() + "|";
            return sDatos;
        }

        /// <summary>
        /// The key, scurp, both dates and siEstatus keep their values. The five text fields become
        /// null and then print as empty segments.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCompania = null;
            this.sPuesto = null;
            this.sFunciones = null;
            this.sReferencia = null;
            this.sTelefono = null;
        }
    }
}

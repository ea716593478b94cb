/*
 * Carries the data for one enrollment request. It starts from non-null defaults: empty strings,
 * zeros, and the construction time for both dates. The full constructor and the copy constructor
 * overwrite every field. Ten of the eleven fields have get/set properties with no validation, and
 * ToString writes seven of them as pipe-terminated text after the base class text.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class InscripcionDto : AbstractDto
    {
        /// <summary>
        /// This field has no property, so outside code can set it only through the eleven-argument
        /// constructor, and only the copy constructor carries it over.
        /// </summary>
        private int iinscribir = 0;
        private string scurpNino = "";
        private string smesIngreso = "";
        private string scveNumeroSala = "";
        private short sianio = 0;
        private decimal dcfolio = 0;
        private short icveEstatus = 0;
        /// <summary>
        /// DateTime.Now is read when the instance is created, so two instances built a moment apart
        /// start with different dates. Set the property to store a specific date.
        /// </summary>
        private DateTime dfechaProbableInscripcion = DateTime.Now;
        private string scveDelegacion = "";
        private string scveNumUnidad = "";
        private DateTime dfechaNacimiento = DateTime.Now;
        
        public InscripcionDto() : base()
        {
        }


        /// <summary>
        /// The parameters cveDel and CveUnidad fill scveDelegacion and scveNumUnidad. The arguments
        /// are stored without checks, so null strings replace the empty-string defaults.
        /// </summary>
        public InscripcionDto(int iinscribir, string scurpNino, string smesIngreso, string scveNumeroSala, short sianio, decimal dcfolio, short icveEstatus, DateTime dfechaProbableInscripcion, string cveDel, string CveUnidad, DateTime fechaNacimiento) : base() {
            this.iinscribir = iinscribir;
            this.scurpNino = scurpNino;
            this.smesIngreso = smesIngreso;
            this.scveNumeroSala = scveNumeroSala;
            this.sianio = sianio;
            this.dcfolio = dcfolio;
            this.icveEstatus = icveEstatus;
            this.dfechaProbableInscripcion = dfechaProbableInscripcion;
            this.scveDelegacion = cveDel;
            this.scveNumUnidad = CveUnidad;
            this.dfechaNacimiento = fechaNacimiento;
        }

        /// <summary>
        /// Copies the private fields of dto directly, including iinscribir, which has no public
        /// accessor. A null dto throws NullReferenceException.
        /// </summary>
        public InscripcionDto(InscripcionDto dto) {
            this.iinscribir = dto.iinscribir;
            this.scurpNino = dto.scurpNino;
            this.smesIngreso = dto.smesIngreso;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.sianio = dto.sianio;
            this.dcfolio = dto.dcfolio;
            this.icveEstatus = dto.icveEstatus;
            this.dfechaProbableInscripcion = dto.dfechaProbableInscripcion;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumUnidad = dto.scveNumUnidad;
            this.dfechaNacimiento = dto.dfechaNacimiento;
        }

        #region Propiedades

        public string sCURPNino
        {
            get
            {
                return this.scurpNino;
            }
            set
            {
                this.scurpNino = value;
            }
        }


        public string sMesIngreso
        {
            get
            {
                return this.smesIngreso;
            }
            set
            {
                this.smesIngreso = value;
            }
        }


        public string sCveNumeroSala
        {
            get
            {
                return this.scveNumeroSala;
            }
            set
            {
                this.scveNumeroSala = value;
            }
        }


        /// <summary>
        /// Year and status are kept as short, so callers that hold int values must cast them and
        /// will lose data above 32767.
        /// </summary>
        public short siAnio
        {
            get
            {
                return this.sianio;
            }
            set
            {
                this.sianio = value;
            }
        }


        public decimal dcFolio
        {
            get
            {
                return this.dcfolio;
            }
            set
            {
                this.dcfolio = value;
            }
        }


        public short iCveEstatus
        {
            get
            {
                return this.icveEstatus;
            }
            set
            {
                this.icveEstatus = value;
            }
        }

        public DateTime dFechaProbableInscripcion
        {
            get
            {
                return this.dfechaProbableInscripcion;
            }
            set
            {
                this.dfechaProbableInscripcion = value;
            }
        }

        public string sCveDelegacion
        {
            get
            {
                return this.scveDelegacion;
            }
            set
            {
                this.scveDelegacion = value;
            }
        }

        public string sCveNumUnidad
        {
            get
            {
                return this.scveNumUnidad;
            }
            set
            {
                this.scveNumUnidad = value;
            }
        }

        public DateTime dFechaNacimiento
        {
            get
            {
                return this.dfechaNacimiento;
            }
            set
            {
                this.dfechaNacimiento = value;
            }
        }
        #endregion

        #region To String

        /// <summary>
        /// Writes the CURP, month of entry, room, year, folio, status and probable enrollment date,
        /// each followed by a pipe. The delegation, unit, birth date and iinscribir do not appear,
        /// so this text cannot be used to tell apart two instances that differ only in those
        /// fields.
        /// </summary>
        public override string ToString()
        {
            string representacion = "";
            representacion += base.ToString();
            representacion = representacion + this.sCURPNino + "|";
            representacion = representacion + this.sMesIngreso + "|";
            representacion = representacion + this.sCveNumeroSala + "|";
            // Implicit concatenation calls ToString on the short, decimal and DateTime values
            // using the current culture.
            representacion = representacion + this.siAnio + "|";
            representacion = representacion + this.dcFolio + "|";
            representacion = representacion + this.iCveEstatus + "|";
            representacion = representacion + this.dFechaProbableInscripcion + "|";
            return representacion;
        }
        #endregion
    }
}

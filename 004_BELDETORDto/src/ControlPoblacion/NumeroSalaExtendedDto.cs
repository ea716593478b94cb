/*
 * Carries the NumeroSalaDto values plus five more: a sala key string, a unit key, a delegation
 * key, a capacity and a month. The copy constructor first lets the base copy its own fields and
 * then copies these five. ToString starts from the base text and appends further values, each
 * ending in "|", so one instance becomes a single flat line.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// The extended data transfer object which models the Número de Sala table.
    /// </summary>
    public class NumeroSalaExtendedDto : NumeroSalaDto
    {
        /// <summary>
        /// The string fields start as empty strings and the integers as zero, so a default instance
        /// returns "" or 0 from every getter here until a caller assigns something else, including
        /// null.
        /// </summary>
        private string scvenumerosala = "";
        private string scvenumerounidad = "";
        private string scvedelegacion = "";
        private int icapacidad = 0;
        private int imes = 0;
        /// <summary>
        /// Initializes a new NumeroSalaExtendedDto object.
        /// </summary>
        public NumeroSalaExtendedDto()
            : base()
        {
        }

        /// <summary>
        /// Initializes a new NumeroSalaExtendedDto object as a deep copy of the specified dto.
        /// </summary>
        /// <param name="dto">NumeroSalaExtendedDto value.</param>
        public NumeroSalaExtendedDto(NumeroSalaExtendedDto dto)
            : base(dto)
        {
            // base(dto) has already copied the inherited fields. Strings are immutable and the
            // integers are values, so copying these five fields leaves this object sharing no
            // mutable state with dto at this level.
            scvenumerosala = dto.scvenumerosala;
            scvenumerounidad = dto.scvenumerounidad;
            scvedelegacion = dto.scvedelegacion;
            icapacidad = dto.icapacidad;
            imes= dto.imes;
        }
        /// <summary>
        /// Gets or sets the value of the sCveNumeroSalaS property.
        /// </summary>
        public string sCveNumeroSalaS
        {
            get
            {
                return this.scvenumerosala;
            }
            set
            {
                this.scvenumerosala = value;
            }
        }

        public string sCveNumeroUnidad
        {
            get
            {
                return this.scvenumerounidad;
            }
            set
            {
                this.scvenumerounidad = value;
            }
        }

        public string sCveDelegacion
        {
            get
            {
                return this.scvedelegacion;
            }
            set
            {
                this.scvedelegacion = value;
            }
        }

        public int iCapacidad
        {
            get
            {
                return this.icapacidad;
            }
            set
            {
                this.icapacidad = value;
            }
        }

        public int iMes
        {
            get
            {
                return this.imes;
            }
            set
            {
                this.imes = value;
            }
        }

        /// <summary>
        /// Each value is followed by "|". For a default instance, the part after the sala value is
        /// "||0|0|": an empty unit, an empty delegation, a capacity of 0 and a month of 0.
        /// </summary>
        public override string ToString()
        {
            string strWhere = "";
            strWhere += base.ToString();
            strWhere += this.sCveNumeroSala + "|";
            strWhere += this.sCveNumeroUnidad + "|";
            strWhere += this.sCveDelegacion + "|";
            strWhere += this.iCapacidad + "|";
            // Calling ToString on the int and letting concatenation convert it, as on the line
            // before, both give plain decimal digits.
            strWhere += this.iMes.ToString() + "|";
            return strWhere;
        }
    }
}

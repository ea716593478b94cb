/*
 * Holds one departure record: a consecutive number, a personal key string, a departure date and an
 * optional send flag. Instances are built empty, from values, or copied from another instance.
 * ToString prints the date part only, followed by the other values, each pipe-terminated, after
 * the base text.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad PersonalBaja.
    ///</summary>

    public class PersonalBajaDto : AbstractDto
    {
        private int iconsecutivo;
        private string scurp;
        /// <summary>
        /// A non-nullable DateTime. The default constructor sets it to new DateTime(), which is
        /// 0001-01-01 at midnight.
        /// </summary>
        private DateTime dfechaBaja;        
        /// <summary>
        /// Declared nullable, but every constructor stores true or false. Only the setter can make
        /// it null.
        /// </summary>
        private Nullable<bool> benviar;

        public PersonalBajaDto()
        {
            this.iconsecutivo = 0;
            this.scurp = "";
            this.dfechaBaja = new DateTime();            
            this.benviar = false;
        }

        /// <summary>
        /// Takes a plain bool, so the stored flag always has a value after this constructor.
        /// </summary>
        public PersonalBajaDto(int iconsecutivo, string scurp, DateTime dfechaBaja, bool benviar)
        {
            this.iconsecutivo = iconsecutivo;
            this.scurp = scurp;
            this.dfechaBaja = dfechaBaja;            
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies the four fields straight from the source's private fields. A null dto throws
        /// NullReferenceException.
        /// </summary>
        public PersonalBajaDto(PersonalBajaDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.scurp = dto.scurp;
            this.dfechaBaja = dto.dfechaBaja;            
            this.benviar = dto.benviar;
        }

        #region Getters Y Setters

        public int iConsecutivo
        {
            get
            {
                return this.iconsecutivo;
            }
            set
            {
                this.iconsecutivo = value;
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

        public DateTime dFechaBaja
        {
            get
            {
                return this.dfechaBaja;
            }
            set
            {
                this.dfechaBaja = value;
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

        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.iConsecutivo.ToString() + "|";
            sDatos = sDatos + this.sCurp + "|";
            // ToShortDateString drops the time and follows the current culture. For example, the
            // default date prints as "1/1/0001" under en-US.
            sDatos = sDatos + this.dFechaBaja.ToShortDateString() + "|";            
            // A null flag prints as "", leaving an empty segment before the final "|".
            sDatos = sDatos + this.bEnviar.ToString() + "|";
            return sDatos;
        }
    }
}

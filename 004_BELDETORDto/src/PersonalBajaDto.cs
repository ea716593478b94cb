/*
 * Records a personnel removal: a sequence number, a CURP, the removal date and a nullable send
 * flag. It starts with 0, an empty string, DateTime's default of 01/01/0001 and false. The
 * four-value constructor and the copy constructor fill it, and ToString writes the date without
 * its time part.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalBajaDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private int iconsecutivo = 0;
        private string scurp = "";
        private DateTime dfechaBaja = new DateTime();
        /// <summary>
        /// The flag is nullable, so a third state, null, can be set through bEnviar; the
        /// constructor takes a plain Boolean and so always stores true or false.
        /// </summary>
        private Nullable<Boolean> benviar = false;
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public PersonalBajaDto()
        {
        }
        
        public PersonalBajaDto(int iconsecutivo, string scurp, DateTime dfechaBaja, Boolean benviar)
        {
            this.iconsecutivo = iconsecutivo;
            this.scurp = scurp;
            this.dfechaBaja = dfechaBaja;
            this.benviar = benviar;
        }
        
        /// <summary>
        /// All members are value types or immutable strings, so the copy is independent; a null dto
        /// throws NullReferenceException.
        /// </summary>
        public PersonalBajaDto(PersonalBajaDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.scurp = dto.scurp;
            this.dfechaBaja = dto.dfechaBaja;
            this.benviar = dto.benviar;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public int iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
        }
        public string sCurp
        {
            get { return scurp; }
            set { scurp = value; }
        }
        public DateTime dFechaBaja
        {
            get { return dfechaBaja; }
            set { dfechaBaja = value; }
        }
        public Nullable<Boolean> bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += iConsecutivo + "|";
            sResultado += sCurp + "|";
            // ToShortDateString drops the time and uses the current culture's short date pattern.
            sResultado += dFechaBaja.ToShortDateString() + "|";
            // A null flag prints as an empty field; otherwise it prints "True" or "False".
            sResultado += bEnviar + "|";
            return sResultado;
        }
    }
}

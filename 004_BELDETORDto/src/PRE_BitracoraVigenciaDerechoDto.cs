/*
 * Records one log entry holding a CURP, an entry month and a room number as strings, plus a period
 * and a status code as integers. Fields start empty or zero and are set by the five-value
 * constructor or the properties. An entry can be copied from another one, and it is written as a
 * pipe-separated line in declaration order.
 */
namespace BELDETOR.Dto
{
    public class PRE_BitracoraVigenciaDerechoDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string scurpNino = "";
        /// <summary>
        /// Month and room are kept as free text, so no format or range is enforced here.
        /// </summary>
        private string smesIngreso = "";
        private string snumeroSala = "";
        private int    iperiodo = 0;
        private int    iestatusSindo = 0;
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public PRE_BitracoraVigenciaDerechoDto() 
        {
        }
        
        /// <summary>
        /// Parameter order matches field order, and the three strings and two ints are stored
        /// without validation.
        /// </summary>
        public PRE_BitracoraVigenciaDerechoDto(string scurpNino, string smesIngreso, string snumeroSala, int iperiodo, int iestatusSindo) 
        {
            this.scurpNino = scurpNino;
            this.smesIngreso = smesIngreso;
            this.snumeroSala = snumeroSala;
            this.iperiodo = iperiodo;
            this.iestatusSindo = iestatusSindo;
        }
        
        /// <summary>
        /// Every member is a value type or an immutable string, so the copy is fully independent of
        /// dto; a null dto throws NullReferenceException.
        /// </summary>
        public PRE_BitracoraVigenciaDerechoDto(PRE_BitracoraVigenciaDerechoDto dto) 
        {
            this.scurpNino = dto.scurpNino;
            this.smesIngreso = dto.smesIngreso;
            this.snumeroSala = dto.snumeroSala;
            this.iperiodo = dto.iperiodo;
            this.iestatusSindo = dto.iestatusSindo;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }
        public string sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }
        public string sNumeroSala
        {
            get { return snumeroSala; }
            set { snumeroSala = value; }
        }
        public int iPeriodo
        {
            get { return iperiodo; }
            set { iperiodo = value; }
        }
        public int iEstatusSindo
        {
            get { return iestatusSindo; }
            set { iestatusSindo = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // For example, CURP "X", month "03", room "2", period 1 and status 0 append
            // "X|03|2|1|0|".
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += sCURPNino + "|";
            sResultado += sMesIngreso + "|";
            sResultado += sNumeroSala + "|";
            sResultado += iPeriodo + "|";
            sResultado += iEstatusSindo + "|";
            return sResultado;
        }
    }
}

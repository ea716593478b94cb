/*
 * Carries three strings and two integers in get/set properties over private fields, built empty,
 * from all five values, or as a copy of another instance. ToString appends the five values to the
 * base class text, each followed by a pipe, so the line always ends in a pipe.
 */
namespace BELDETOR.Dto
{
    public class PRE_BitracoraVigenciaDerechoDto : AbstractDto
    {
        #region [ATRIBUTOS]
        /// <summary>
        /// Strings start empty and integers start at zero, so an instance built with the empty
        /// constructor adds |||0|0| to the base text.
        /// </summary>
        string scurpNino = "";
        string smesIngreso = "";
        string snumeroSala = "";
        int iperiodo = 0;
        int iestatusSindo = 0;
        #endregion

        #region [CONSTRUCTOR]
        public PRE_BitracoraVigenciaDerechoDto() 
        {
        }
        public PRE_BitracoraVigenciaDerechoDto(string scurpNino, string smesIngreso, string snumeroSala, int iperiodo, int iestatusSindo)
        {
            this.scurpNino = scurpNino;
            this.smesIngreso = smesIngreso;
            this.snumeroSala = snumeroSala;
            this.iperiodo = iperiodo;
            this.iestatusSindo = iestatusSindo;
        }
        /// <summary>
        /// A null argument throws on the first field read.
        /// </summary>
        public PRE_BitracoraVigenciaDerechoDto(PRE_BitracoraVigenciaDerechoDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.smesIngreso = dto.smesIngreso;
            this.snumeroSala = dto.snumeroSala;
            this.iperiodo = dto.iperiodo;
            this.iestatusSindo = dto.iestatusSindo;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public string sCURPNino { get { return scurpNino; } set { scurpNino = value; } }
        public string sMesIngreso { get { return smesIngreso; } set { smesIngreso = value; } }
        public string sNumeroSala { get { return snumeroSala; } set { snumeroSala = value; } }
        public int iPeriodo { get { return iperiodo; } set { iperiodo = value; } }
        public int iEstatusSindo { get { return iestatusSindo; } set { iestatusSindo = value; } }
        #endregion

        /// <summary>
        /// The output order is fixed. For example, values "A", "03", "7", 2 and 1 give the base
        /// text plus A|03|7|2|1|. A null string adds only its pipe.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            lineText += sCURPNino + "|";
            lineText += sMesIngreso + "|";
            lineText += sNumeroSala + "|";
            lineText += iPeriodo.ToString() + "|";
            lineText += iEstatusSindo.ToString() + "|";

            return lineText;
        }
    }
}

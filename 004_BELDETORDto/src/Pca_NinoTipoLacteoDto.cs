/*
 * Pairs a child's CURP with a dairy name, a total ration and a bottle count. It offers full and
 * copy constructors, a pipe-delimited ToString after the base text, and a StartNullDto that clears
 * the two strings.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_NinoTipoLacteoDto : AbstractDto
    {
        private String scurpNino = "";
        private String snombreLacteo = "";
        private int itotalRacion = 0;
        private int inumeroBiberones = 0; 

        #region Constructores
        public Pca_NinoTipoLacteoDto()
        {
        }

        public Pca_NinoTipoLacteoDto(
            String scurpNino,
            String snombreLacteo,
            int itotalRacion,
            int inumeroBiberones)
        {
            this.scurpNino = scurpNino;
            this.snombreLacteo = snombreLacteo;
            this.itotalRacion = itotalRacion;
            this.inumeroBiberones = inumeroBiberones; 

        }

        /// <summary>
        /// Copies all four fields. The strings are immutable and the counts are ints, so the copy
        /// is independent of dto.
        /// </summary>
        public Pca_NinoTipoLacteoDto(Pca_NinoTipoLacteoDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.snombreLacteo = dto.snombreLacteo;
            this.itotalRacion = dto.itotalRacion;
            this.inumeroBiberones = dto.inumeroBiberones; 
        }
        #endregion

        #region Metodos
        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public String sNombreLacteo
        {
            get { return snombreLacteo; }
            set { snombreLacteo = value; }
        }

        public int iTotalRacion
        {
            get { return itotalRacion; }
            set { itotalRacion = value; }
        }
        public int iNumeroBiberones
        {
            get { return inumeroBiberones; }
            set { inumeroBiberones = value; }
        }

        /// <summary>
        /// The ints are concatenated without an explicit ToString and print the same way. For
        /// example, with the CURP and name nulled, ration 3 and 2 bottles give '||3|2|' after the
        /// base text.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += sCURPNino + "|";
            salida += sNombreLacteo + "|";
            salida += iTotalRacion + "|";
            salida += iNumeroBiberones + "|";  
            return salida;
        }

        /// <summary>
        /// iTotalRacion and iNumeroBiberones are ints and cannot be null, so they keep their
        /// values.
        /// </summary>
        public override void StartNullDto()
        {
            sCURPNino = null;
            sNombreLacteo = null;
        }
        #endregion


    }
}

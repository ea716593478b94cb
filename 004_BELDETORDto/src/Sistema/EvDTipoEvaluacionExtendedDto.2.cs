/*
 * Extends the evaluation-type DTO with a child's CURP and name, a room description and key, a
 * year, a month and a text date. It adds them to the pipe-delimited ToString output and to the
 * null reset done by StartNullDto. The copy constructor lets base(dto) copy the inherited state
 * first and then copies the seven added fields.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto.Sistema
{
    public class EvDTipoEvaluacionExtendedDto : EvDTipoEvaluacionDto
    {
        #region VariablesPrivadas
        private string scurpNino = "";
        private string snombreMenor = "";
        private string sdescSala = "";
        /// <summary>
        /// Nullable so StartNullDto can clear it. A new instance starts at 0 rather than null.
        /// </summary>
        private int? ianio = 0;
        private int? imes= 0;
        private string sfecha = "";
        private string scvenumerosala= "";
 
        #endregion

        #region Constructores
        public EvDTipoEvaluacionExtendedDto(): base()
        {

        }

        /// <summary>
        /// The base constructor runs before these assignments, so the inherited values are already
        /// set when the added ones are copied.
        /// </summary>
        public EvDTipoEvaluacionExtendedDto(EvDTipoEvaluacionExtendedDto dto)
            : base(dto)
        {
            this.scurpNino = dto.scurpNino;
            this.snombreMenor = dto.snombreMenor;
            this.sdescSala = dto.sdescSala;
            this.ianio = dto.ianio;
            this.imes = dto.imes;
            this.sfecha = dto.sfecha;
            this.scvenumerosala = dto.scvenumerosala;
        }
        #endregion

        #region Accesadores
        public string sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public string sNombreMenor
        {
            get { return snombreMenor; }
            set { snombreMenor = value; }
        }
        public string sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }
        public int? iAnio
        {
            get { return ianio; }
            set { ianio = value; }
        }
        public int? iMes
        {
            get { return imes; }
            set { imes = value; }
        }
        public string sFecha
        {
            get { return sfecha; }
            set { sfecha = value; }
        }
        public string sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }
        #endregion

        #region Métodos
        public override string ToString()
        {
            string sColumnas = "";
            // The added columns follow base.ToString() directly, with no separator inserted here,
            // and each one ends in "|".
            sColumnas += base.ToString();

            sColumnas += sCURPNino + "|";
            sColumnas += sNombreMenor + "|";
            sColumnas += sDescSala + "|";
            // A null iAnio or iMes gives an empty string through Nullable ToString, so its column
            // is just "|".
            sColumnas += iAnio.ToString() + "|";
            sColumnas += iMes.ToString() + "|";
            sColumnas += sFecha + "|";
            sColumnas += sCveNumeroSala + "|";

            return sColumnas;
        }

        /// <summary>
        /// Sets every added field to null, the two nullable ints included, and then lets the base
        /// clear its own state. After this the "" and 0 defaults are gone.
        /// </summary>
        public override void StartNullDto()
        {
            sCURPNino = null;
            sNombreMenor = null;
            sDescSala = null;
            iAnio = null;
            iMes = null;
            sFecha = null;
            sCveNumeroSala = null;
            base.StartNullDto();
        }
        #endregion
    }
}

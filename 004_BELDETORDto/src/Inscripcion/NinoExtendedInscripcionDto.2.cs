/*
 * Extends NinoDto with the bEnableCboSalaInicial flag, a room key, a tutor type, four
 * baja/solicitud integers and a nullable disability flag. The copy constructor chains to NinoDto's
 * copy constructor and then copies only bEnableCboSalaInicial and sCveNumeroSala. In a copy, the
 * tutor type, the four integers and bDiscapacidad start at "", 0 and false. ToString likewise adds
 * only those two values.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    public class NinoExtendedInscripcionDto : NinoDto
    {
        #region Attributes
        private bool benableCboSalaInicial = false;
        private string scveNumeroSala = "";
        private string stipotutor = "";

        private int ibajaConsecutivo = 0;
        private int ibajaCveMotivo = 0;
        private int isolicitudBajaAnio =0;
        private int isolicitudBajaFolio=0;

        /// <summary>
        /// Nullable but initialized to false, so it is null only after a caller assigns null.
        /// </summary>
        private bool? bdiscapacidad = false;
        #endregion
        #region Default constructor
        public NinoExtendedInscripcionDto() { }
        public NinoExtendedInscripcionDto(NinoExtendedInscripcionDto dto) : base(dto)
        {
            this.benableCboSalaInicial = dto.benableCboSalaInicial;
            this.scveNumeroSala = dto.scveNumeroSala;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public bool bEnableCboSalaInicial
        {
            get { return benableCboSalaInicial; }
            set { benableCboSalaInicial = value; }
        }
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }
        public string sTipoTutor
        {
            get { return stipotutor; }
            set { stipotutor = value; }
        }

        public int iBajaConsecutivo
        {
            get { return ibajaConsecutivo; }
            set { ibajaConsecutivo = value; }
        }

        public int iBajaCveMotivo
        {
            get { return ibajaCveMotivo; }
            set { ibajaCveMotivo = value; }
        }

        public int iSolicitudBajaAnio
        {
            get { return isolicitudBajaAnio; }
            set { isolicitudBajaAnio = value; }
        }

        public int iSolicitudBajaFolio
        {
            get { return isolicitudBajaFolio; }
            set { isolicitudBajaFolio = value; }
        }

        public bool? bDiscapacidad
        {
            get { return bdiscapacidad; }
            set { bdiscapacidad = value; }
        }

        #endregion
        #region Methods override Object

        #region toString()
        public override String ToString()
        {
            string temp = "";
            temp += base.ToString();
            // bool.ToString gives "True" or "False". A new instance therefore adds "False||" after
            // the NinoDto text: the flag, then a pipe, then the empty room key and its pipe.
            temp += this.bEnableCboSalaInicial.ToString() + "|";
            temp += this.sCveNumeroSala + "|";
            return temp;
        }
        #endregion
        #endregion
    }
}

/*
 * Extends UnidadDto with thirteen string fields and three nullable float amounts. The copy
 * constructor lets the base copy its own state first, then copies each added field. StartNullDto
 * sets every added field to null before handing off to the base. ToString appends all sixteen
 * added values, each pipe-terminated, after the base class's text, and any null prints as nothing.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    public class UnidadExtendedDto : UnidadDto
    {
        #region CampoDB
        /// <summary>
        /// String fields start as empty strings, and StartNullDto is what sets them all to null in
        /// one call.
        /// </summary>
        private String sdescDelegacion = "";
        private String snombreSP = "";
        private String smesConsulta = "";
        private String sfecha = "";
        private String stipoPago = "";
        private String sfolio = "";
        private String sdireccion = "";
        private String snombreInstitucion = "";
        private String simssRfc = "";
        private String sdireccionSubDeleg = "";
        private String sciudadSubDeleg = "";
        private String scoloniaSubDeleg = "";
        private String sporcientoPago = "";
        /// <summary>
        /// The amounts are nullable so that StartNullDto can mark them as having no value. They
        /// start at 0, which ToString prints as "0" rather than as an empty slot.
        /// </summary>
        private Nullable<float> fpago = 0;
        private Nullable<float> fiva = 0;
        private Nullable<float> ftotal = 0;
        #endregion

        #region "Constructores"
        public UnidadExtendedDto()
            : base()
        {
        }
        /// <summary>
        /// base(dto) runs before this body, so UnidadDto handles the inherited state and this body
        /// copies only the sixteen added fields.
        /// </summary>
        public UnidadExtendedDto(UnidadExtendedDto dto) : base(dto)
        {
            this.sdescDelegacion = dto.sdescDelegacion;
            this.snombreSP = dto.snombreSP;
            this.smesConsulta = dto.smesConsulta;
            this.sfecha = dto.sfecha;
            this.stipoPago = dto.stipoPago;
            this.sfolio = dto.sfolio;
            this.sdireccion = dto.sdireccion;
            this.snombreInstitucion = dto.snombreInstitucion;
            this.simssRfc = dto.simssRfc;
            this.sdireccionSubDeleg = dto.sdireccionSubDeleg;
            this.sciudadSubDeleg = dto.sciudadSubDeleg;
            this.scoloniaSubDeleg = dto.scoloniaSubDeleg;
            this.sporcientoPago = dto.sporcientoPago;
            this.fpago = dto.fpago;
            this.fiva = dto.fiva;
            this.ftotal = dto.ftotal;
        }
        #endregion

        #region "Encapsulamiento"
        public String sDescDelegacion
        {
            get { return sdescDelegacion; }
            set { sdescDelegacion = value; }
        }

        public String sNombreSP
        {
            get { return snombreSP; }
            set { snombreSP = value; }
        }

        public String sMesConsulta
        {
            get { return smesConsulta; }
            set { smesConsulta = value; }
        }

        public String sFecha
        {
            get { return sfecha; }
            set { sfecha = value; }
        }

        public String sTipoPago
        {
            get { return stipoPago; }
            set { stipoPago = value; }
        }

        public String sFolio
        {
            get { return sfolio; }
            set { sfolio = value; }
        }

        public String sDireccion
        {
            get { return sdireccion; }
            set { sdireccion = value; }
        }

        public String sNombreInstitucion
        {
            get { return snombreInstitucion; }
            set { snombreInstitucion = value; }
        }

        /// <summary>
        /// This property reads and writes the field simssRfc. The property and field names differ,
        /// so search for both when tracing this value.
        /// </summary>
        public String sDraronoRfc
        {
            get { return simssRfc; }
            set { simssRfc = value; }
        }

        public String sDireccionSubDeleg
        {
            get { return sdireccionSubDeleg; }
            set { sdireccionSubDeleg = value; }
        }

        public String sCiudadSubDeleg
        {
            get { return sciudadSubDeleg; }
            set { sciudadSubDeleg = value; }
        }

        public String sColoniaSubDeleg
        {
            get { return scoloniaSubDeleg; }
            set { scoloniaSubDeleg = value; }
        }

        public String sPorcientoPago
        {
            get { return sporcientoPago; }
            set { sporcientoPago = value; }
        }

        public Nullable<float> fPago
        {
            get { return fpago; }
            set { fpago = value; }
        }

        public Nullable<float> fIVA
        {
            get { return fiva; }
            set { fiva = value; }
        }

        public Nullable<float> fTotal
        {
            get { return ftotal; }
            set { ftotal = value; }
        }

        #endregion

        /// <summary>
        /// Concatenation turns null strings and null amounts into empty text, so after StartNullDto
        /// the added part is sixteen bare pipes. With fPago 100.5, fIVA null and fTotal 100.5, the
        /// last three give "100.5||100.5|". Float formatting follows the current culture, so the
        /// decimal separator can be a comma.
        /// </summary>
        override public String ToString()
        {
            String sSalida = "";
            sSalida += base.ToString();

            sSalida = sSalida + sDescDelegacion + "|";
            sSalida = sSalida + sNombreSP + "|";
            sSalida = sSalida + sMesConsulta + "|";
            sSalida = sSalida + sFecha + "|";
            sSalida = sSalida + sTipoPago + "|";
            sSalida = sSalida + sFolio + "|";
            sSalida = sSalida + sDireccion + "|";
            sSalida = sSalida + sNombreInstitucion + "|";
            sSalida = sSalida + sDraronoRfc + "|";
            sSalida = sSalida + sDireccionSubDeleg + "|";
            sSalida = sSalida + sCiudadSubDeleg + "|";
            sSalida = sSalida + sColoniaSubDeleg + "|";
            sSalida = sSalida + sPorcientoPago + "|";
            sSalida = sSalida + fPago + "|";
            sSalida = sSalida + fIVA + "|";
            sSalida = sSalida + fTotal + "|";

            return sSalida;
        }

        /// <summary>
        /// Clears this class's fields first, then defers to the base override for the inherited
        /// state. The amounts become null rather than 0, so ToString leaves their slots empty.
        /// </summary>
        override public void StartNullDto()
        {
            this.sDescDelegacion = null;
            this.sNombreSP = null;
            this.sMesConsulta = null;
            this.sFecha = null;
            this.sTipoPago = null;
            this.sFolio = null;
            this.sDireccion = null;
            this.sNombreInstitucion = null;
            this.sDraronoRfc = null;
            this.sDireccionSubDeleg = null;
            this.sCiudadSubDeleg = null;
            this.sColoniaSubDeleg = null;
            this.sPorcientoPago = null;
            this.fPago = null;
            this.fIVA = null;
            this.fTotal = null;
            base.StartNullDto();
        }
    }
}

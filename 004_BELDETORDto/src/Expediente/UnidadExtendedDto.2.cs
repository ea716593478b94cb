/*
 * Extends UnidadDto with thirteen text fields about a delegation, payment, address and
 * institution, plus nullable float amounts fPago, fIVA and fTotal. Each private field starts at an
 * empty string or 0.0F and is exposed through a plain get/set property. The copy constructor
 * passes the source to the UnidadDto copy constructor and then copies every field added here.
 * ToString appends these fields, each followed by a pipe, after the base text. StartNullDto sets
 * all of them to null before letting the base class clear its own.
 */
using System;



namespace BELDETOR.Dto.Expediente
{
    public class UnidadExtendedDto : UnidadDto
    {  
        #region Attributes
        private string sdescDelegacion = "";
        private string snombreSP = "";
        private string smesConsulta ="";

        /// <summary>
        /// sFecha and sPorcientoPago are stored as text rather than as DateTime or a number, so no
        /// parsing or formatting is applied when they are set or printed.
        /// </summary>
        private string sfecha="";
        private string stipoPago = "";
        private string sfolio ="";
        private string sdireccion ="";
        private string snombreInstitucion ="";
        private string simssRfc ="";

        private string sdireccionSubDeleg="";
        private string sciudadSubDeleg ="";
        private string scoloniaSubDeleg="";
        private string sporcientoPago = "";
        /// <summary>
        /// The amounts are float? so that StartNullDto can clear them; a cleared amount prints as
        /// an empty string, because Nullable&lt;float&gt;.ToString returns "" when there is no
        /// value.
        /// </summary>
        private float? fpago = 0.0F;
        private float? fiva = 0.0F;
        private float? ftotal = 0.0F;
        #endregion

        #region Default constructor
        public UnidadExtendedDto()
        {

        }
        /// <summary>
        /// base(dto) copies the inherited UnidadDto state first; the body then copies all sixteen
        /// fields declared in this class, in declaration order.
        /// </summary>
        public UnidadExtendedDto(UnidadExtendedDto dto):base(dto)
        {
            this.sdescDelegacion = dto.sdescDelegacion;
            this.snombreSP = dto.snombreSP;
            this.smesConsulta = dto.smesConsulta;
            this.sfecha =dto.sfecha;
            this.stipoPago =dto.stipoPago;
            this.sfolio =dto.sfolio;
            this.sdireccion =dto.sdireccion;
            this.snombreInstitucion = dto.snombreInstitucion;
            this.simssRfc = dto.simssRfc;
            this.sdireccionSubDeleg = dto.sdireccionSubDeleg;
            this.sciudadSubDeleg = dto.sciudadSubDeleg;
            this.scoloniaSubDeleg = dto.scoloniaSubDeleg;
            this.sporcientoPago = dto.sporcientoPago ;
            this.fpago = dto.fpago;
            this.fiva = dto.fiva; 
            this.ftotal  = dto.ftotal;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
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
            set { sfolio = value ; }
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
        /// sDraronoRfc reads and writes the simssRfc field; the property and field names differ, so
        /// search for both when tracing this value.
        /// </summary>
        public String sDraronoRfc
        {
            get { return simssRfc ; }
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
        public float? fPago
        {
            get { return fpago; }
            set { fpago = value; }
        }
        public float? fIVA
        {
            get { return fiva; }
            set { fiva = value; }
        }
        public float? fTotal
        {
            get { return ftotal; }
            set { ftotal = value; }
        }
        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// Builds a pipe-delimited line from the UnidadDto text followed by the thirteen strings
        /// and the three amounts, each followed by '|'. No separator is inserted between the base
        /// text and sDescDelegacion. For example, with every field at its default, the part added
        /// here is thirteen pipes followed by "0|0|0|", because each empty string contributes only
        /// its pipe and 0.0F prints as "0".
        /// </summary>
        public override String ToString()
        {
			string  temp = "";
			temp+= base.ToString();
			temp += this.sDescDelegacion + "|";
			temp += this.sNombreSP + "|";
			temp += this.sMesConsulta + "|";
			temp += this.sFecha+ "|";
			temp += this.sTipoPago + "|";
			temp += this.sFolio + "|";
			temp += this.sDireccion + "|";
			temp += this.sNombreInstitucion + "|";
			temp += this.sDraronoRfc + "|";
			temp += this.sDireccionSubDeleg + "|";
			temp += this.sCiudadSubDeleg + "|";
			temp += this.sColoniaSubDeleg + "|";
			temp += this.sPorcientoPago + "|";
			// After StartNullDto the amounts are null, so these three lines add only their pipes,
			// "|||".
			temp += this.fPago.ToString() + "|";
			temp += this.fIVA.ToString() + "|";
			temp += this.fTotal.ToString() + "|";

			return temp ;

        }
        #endregion
        #endregion
        #region Method to declare Object test null
        /// <summary>
        /// Nulls the sixteen fields declared here, then calls the base version, so the derived
        /// fields are cleared before UnidadDto clears its own. ToString still works afterwards,
        /// because concatenating a null string or printing a null float? yields an empty string.
        /// </summary>
        public override void StartNullDto()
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
        
        #endregion
    }
}

/*
 * Holds one entry of a sending log in mutable nullable fields: an id, a send date, sMesInfo, a
 * document type, a folio, a status and a suspension value. Callers fill it in one of three ways:
 * through the seven-argument constructor, by copying another instance, or through properties that
 * store whatever they receive without checks. StartNullDto sets the fields it lists to null.
 * ToString then renders those fields as empty segments in its pipe-separated text.
 */
using System;

namespace BELDETOR.Dto
{
    public class BitacoraEnviosDto : AbstractDto
    {
        private int? iid_bitacora = 0;
        /// <summary>
        /// Field initializers run on every constructor call, so a default-constructed instance has
        /// its own creation time as the send date, not null.
        /// </summary>
        private DateTime? dfecha_envio = DateTime.Now;
        private string smesinfo = "";
        private string stipodocumento = "";
        private string sfolio = "";
        private int? iestatus = 0;
        private int? isuspension = 0;

        public BitacoraEnviosDto()
        {
        }
        /// <summary>
        /// The int and DateTime parameters are non-nullable, so every numeric and date field built
        /// here has a value. Nulls can only come from a setter or from StartNullDto.
        /// </summary>
        public BitacoraEnviosDto(int iid_bitacora, DateTime dfecha_envio, string smesinfo, string stipodocumento, string sfolio, int iestatus, int isuspension)
        {
            this.iid_bitacora = iid_bitacora;
            this.dfecha_envio = dfecha_envio;
            this.smesinfo = smesinfo;
            this.stipodocumento = stipodocumento;
            this.sfolio = sfolio;
            this.iestatus = iestatus;
            this.isuspension = isuspension;
        }
        /// <summary>
        /// Copies field by field, so the copy shares the source's string references, which is
        /// harmless because strings are immutable. A null argument throws NullReferenceException on
        /// the first field read.
        /// </summary>
        public BitacoraEnviosDto(BitacoraEnviosDto dto)
        {
            this.iid_bitacora = dto.iid_bitacora;
            this.dfecha_envio = dto.dfecha_envio;
            this.smesinfo = dto.smesinfo;
            this.stipodocumento = dto.stipodocumento;
            this.sfolio = dto.sfolio;
            this.iestatus = dto.iestatus;
            this.isuspension = dto.isuspension;
        }

        public int? iID_Bitacora
        {
            get
            {
                return iid_bitacora;
            }
        set
            {
                this.iid_bitacora = value;
            }
        }
        public DateTime? dFecha_Envio
        {
            get
            {
                return dfecha_envio;
            }
        set
            {
                this.dfecha_envio = value;
            }
        }
        public string sMesInfo
        {
            get
            {
                return smesinfo;
            }
        set
            {
                this.smesinfo = value;
            }
        }
        public string sTipoDocumento
        {
            get
            {
                return stipodocumento;
            }
        set
            {
                this.stipodocumento = value;
            }
        }
        public string sFolio
        {
            get
            {
                return sfolio;
            }
        set
            {
                this.sfolio = value;
            }
        }
        public int? iEstatus
        {
            get
            {
                return iestatus;
            }
        set
            {
                this.iestatus = value;
            }
        }
        public int? iSuspension
        {
            get
            {
                return isuspension;
            }
        set
            {
                this.isuspension = value;
            }
        }

	/// <summary>
	/// Starts with the base class's text, then adds each value followed by a pipe. A nullable field
	/// with no value adds an empty string, so after StartNullDto the id segment is just "|". Dates
	/// use the current culture's format.
	/// </summary>
	public override string ToString()
	{
		string SharpToString = "";
        SharpToString += base.ToString();
        SharpToString+= this.iID_Bitacora.ToString() + "|";
        SharpToString+= this.dFecha_Envio.ToString() + "|";
        SharpToString+= this.sMesInfo + "|";
        SharpToString+= this.sTipoDocumento + "|";
        SharpToString+= this.sFolio + "|";
        SharpToString+= this.iEstatus.ToString() + "|";

		return SharpToString ;
	}                 
        /// <summary>
        /// Overrides the base class hook. After it runs, each cleared getter returns null until it
        /// is set again.
        /// </summary>
        public override  void StartNullDto()
        {
			this.iID_Bitacora=null;
			this.dFecha_Envio=null;
			this.sMesInfo=null;
			this.sTipoDocumento=null;
			this.sFolio=null;
			this.iEstatus=null;

        }
    }
}

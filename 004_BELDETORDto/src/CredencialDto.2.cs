/*
 * Carries one credential record tied to a child's CURP: folio, issue date, printable flag, status
 * and person-type keys, credential number and a photo as raw bytes. Besides getters and setters it
 * offers a pipe-delimited ToString that follows the base class's text, and StartNullDto, which
 * sets every nullable member to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class CredencialDto : AbstractDto
    {
        private String scurpNino = "";
        private Int16 sifolio = 0;
        /// <summary>
        /// Initialised to the moment the instance is created. The default constructor keeps that
        /// time, while the full constructor overwrites it.
        /// </summary>
        private DateTime? dfechaEmision = DateTime.Now;
        /// <summary>
        /// Starts null, while the other nullable keys start at 0, so a default-built instance
        /// prints an empty segment for this flag.
        /// </summary>
        private Boolean? bpuedeImprimirse = null;
        private Int16? icveEstatus = 0;
        private Int16? icveTipoPersona = 0;
        private Int32? inumeroCredencial = 0;
        private byte[] btfoto = null;

        #region Constructores
        public CredencialDto()
        {
        }

        public CredencialDto(
            String scurpNino,
            Int16 sifolio,
            DateTime dfechaEmision,
            Boolean bpuedeImprimirse,
            Int16 icveEstatus,
            Int16 icveTipoPersona,
            Int32 inumeroCredencial,
            byte[] btfoto
            )
        {
            this.scurpNino = scurpNino;
            this.sifolio = sifolio;
            this.dfechaEmision = dfechaEmision;
            this.bpuedeImprimirse = bpuedeImprimirse;
            this.icveEstatus = icveEstatus;
            this.icveTipoPersona = icveTipoPersona;
            this.inumeroCredencial = inumeroCredencial;
            this.btfoto = btfoto;
        }

        /// <summary>
        /// Copies every field. btfoto is an array, so the copy and dto share the same byte array,
        /// and a change to its bytes shows in both.
        /// </summary>
        public CredencialDto(CredencialDto dto)
        {
            this.scurpNino = dto.scurpNino;
            this.sifolio = dto.sifolio;
            this.dfechaEmision = dto.dfechaEmision;
            this.bpuedeImprimirse = dto.bpuedeImprimirse;
            this.icveEstatus = dto.icveEstatus;
            this.icveTipoPersona = dto.icveTipoPersona;
            this.inumeroCredencial = dto.inumeroCredencial;
            this.btfoto = dto.btfoto;
        }
        #endregion

        #region Metodos
        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public Int16 siFolio
        {
            get { return sifolio; }
            set { sifolio = value; }
        }

        public DateTime? dFechaEmision
        {
            get { return dfechaEmision; }
            set { dfechaEmision = value; }
        }

        public Boolean? bPuedeImprimirse
        {
            get { return bpuedeImprimirse; }
            set { bpuedeImprimirse = value; }
        }

        public Int16? iCveEstatus
        {
            get { return icveEstatus; }
            set { icveEstatus = value; }
        }

        public Int16? iCveTipoPersona
        {
            get { return icveTipoPersona; }
            set { icveTipoPersona = value; }
        }

        public Int32? iNumeroCredencial
        {
            get { return inumeroCredencial; }
            set { inumeroCredencial = value; }
        }

        public byte[] btFoto
        {
            get { return btfoto; }
            set { btfoto = value; }
        }

        /// <summary>
        /// Nullable members with no value print as empty text, so after StartNullDto the status
        /// segment reads just '|'. The issue date uses the current culture's format. The photo
        /// segment holds the array's type name rather than its bytes, and is empty when the array
        /// is null.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += sCURPNino + "|";
            salida += siFolio.ToString() + "|";
            salida += dFechaEmision.ToString() + "|";
            salida += bPuedeImprimirse.ToString() + "|";
            salida += iCveEstatus.ToString() + "|";
            salida += iCveTipoPersona.ToString() + "|";
            salida += iNumeroCredencial.ToString() + "|";
            salida += btFoto + "|";
            return salida;
        }

        /// <summary>
        /// siFolio is a non-nullable Int16, so after this call it still holds whatever folio was
        /// set.
        /// </summary>
        public override void StartNullDto()
        {
            sCURPNino = null;
            dFechaEmision = null;
            bPuedeImprimirse = null;
            iCveEstatus = null;
            iCveTipoPersona = null;
            iNumeroCredencial = null;
            btFoto = null;
        }
        #endregion
    }
}

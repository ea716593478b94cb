/*
 * Links a credential folio to a child's CURP and an authorised person key, as an AbstractDto. The
 * folio is a nullable short, so StartNullDto can clear every field to null, while the constructors
 * and initializers use 0 and empty strings.
 */
using System;

namespace BELDETOR.Dto
{
    public class CredencialResponsableDto : AbstractDto
    {
        #region Atributos

        /// <summary>
        /// Starts at 0, not null. Only StartNullDto or an explicit null assignment leaves it
        /// without a value.
        /// </summary>
        private short? sifolio = 0;
        private String scurpNino = "";
        private String scvePersonaAutorizada = "";

        #endregion

        #region Constructor

        public CredencialResponsableDto() { }

        /// <summary>
        /// The short argument converts implicitly to short?, so this constructor always produces a
        /// folio with a value.
        /// </summary>
        public CredencialResponsableDto(short sifolio, String scurpNino, String scvePersonaAutorizada)
        {
            this.siFolio = sifolio;
            this.sCURPNino = scurpNino;
            this.sCvePersonaAutorizada = scvePersonaAutorizada;
        }

        /// <summary>
        /// Copies through the properties. A null Dto throws NullReferenceException.
        /// </summary>
        public CredencialResponsableDto(CredencialResponsableDto Dto)
        {
            siFolio = Dto.siFolio;
            sCURPNino = Dto.sCURPNino;
            sCvePersonaAutorizada = Dto.sCvePersonaAutorizada;
        }
        #endregion

        #region Propiedades
        public short? siFolio
        {
            get
            {
                return sifolio;
            }
            set
            {
                sifolio = value;
            }
        }
        public String sCURPNino
        {
            get
            {
                return scurpNino;
            }
            set
            {
                scurpNino = value;
            }
        }
        public String sCvePersonaAutorizada
        {
            get
            {
                return scvePersonaAutorizada;
            }
            set
            {
                scvePersonaAutorizada = value;
            }
        }
        #endregion

        #region Metodos

        public override string ToString()
        {
            string srespuesta = "";

            srespuesta += base.ToString();
            // A null folio or null string concatenates as an empty segment, so after StartNullDto
            // the appended tail is "|||".
            srespuesta += this.siFolio + "|";
            srespuesta += this.sCURPNino + "|";
            srespuesta += this.sCvePersonaAutorizada + "|";

            return srespuesta;
        }

        /// <summary>
        /// Overrides the AbstractDto hook, clearing all three values to null instead of their
        /// defaults.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCURPNino = null;
            this.siFolio = null;
            this.sCvePersonaAutorizada = null;
        }
        #endregion

    }
}

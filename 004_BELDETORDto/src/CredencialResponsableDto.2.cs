/*
 * Links a credential folio and a child's CURP to the key of an authorized person. It has a
 * pipe-delimited ToString appended after the base text and a StartNullDto that clears both
 * strings.
 */
using System;

namespace BELDETOR.Dto
{
    public class CredencialResponsableDto : AbstractDto
    {
        private Int16 sifolio = 0;
        private String scurpNino = "";
        private String scvePersonaAutorizada = "";


        #region Constructores
        public CredencialResponsableDto()
        {
        }

        public CredencialResponsableDto(
            Int16 sifolio,
            String scurpNino,
            String scvePersonaAutorizada
            )
        {
            this.sifolio = sifolio;
            this.scurpNino = scurpNino;
            this.scvePersonaAutorizada = scvePersonaAutorizada;
        }

        /// <summary>
        /// Copies the three fields. A null Dto throws NullReferenceException.
        /// </summary>
        public CredencialResponsableDto(CredencialResponsableDto Dto)
        {
            this.sifolio = Dto.sifolio;
            this.scurpNino = Dto.scurpNino;
            this.scvePersonaAutorizada = Dto.scvePersonaAutorizada;

        }

        #endregion




        #region Metodos
        public Int16 siFolio
        {
            get { return sifolio; }
            set { sifolio = value; }
        }

        public String sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public String sCvePersonaAutorizada
        {
            get { return scvePersonaAutorizada; }
            set { scvePersonaAutorizada = value; }
        }

        /// <summary>
        /// Output order is folio, CURP, then authorized person, each followed by '|'. For example,
        /// folio 7 with both strings nulled gives the base text and then '7|||'.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += siFolio.ToString() + "|";
            salida += sCURPNino + "|";
            salida += sCvePersonaAutorizada + "|";
            return salida;
        }

        /// <summary>
        /// siFolio cannot hold null, so it keeps its value here.
        /// </summary>
        public override void StartNullDto()
        {
            sCURPNino = null;
            sCvePersonaAutorizada = null;
        }
        #endregion
    }
}

/*
 * Holds a status key, sCveEstatus, and its text, sDsEstatus, on top of AbstractDto. Both are set
 * by a constructor, the copy constructor or the properties, and ToString writes them after the
 * base text.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDEstatusExamenDto : AbstractDto
    {
        private String scveestatus = "";
        private String sdsestatus = "";

        public EvDEstatusExamenDto()
        {
        }

        /// <summary>
        /// Both strings are stored as given, and a null one prints as an empty column.
        /// </summary>
        public EvDEstatusExamenDto(String scveestatus,String sdsestatus)
        {
            this.scveestatus = scveestatus;
            this.sdsestatus = sdsestatus;
        }

        public EvDEstatusExamenDto(EvDEstatusExamenDto dto)
        {
            // A null dto throws NullReferenceException on this first read.
            this.scveestatus = dto.scveestatus;
            this.sdsestatus = dto.sdsestatus;
        }

        #region Propiedades - Miembros Públicos

        public System.String sCveEstatus
        {
            get
            {
                return this.scveestatus;
            }
            set
            {
                this.scveestatus = value;
            }
        }

        public System.String sDsEstatus
        {
            get
            {
                return this.sdsestatus;
            }
            set
            {
                this.sdsestatus = value;
            }
        }

        #endregion
        #region Funciones - Miembros Públicos

        /// <summary>
        /// For a key "A" and a text "X", the base text is followed by "A|X|".
        /// </summary>
        public override System.String ToString()
        {
            string svalue = "";
            svalue += base.ToString();
            svalue = svalue + this.sCveEstatus + '|';
            svalue = svalue + this.sDsEstatus + '|';
            return svalue;
        }

        #endregion
    }
}

/*
 * Holds a timestamp and a text value in get/set properties, built empty, from arguments, or as a
 * copy of another instance. ToString appends date|text| to the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class ProcesoDto : AbstractDto
    {
        #region [ATRIBUTOS]

        /// <summary>
        /// Defaults to the clock reading taken when each instance is created. The copy constructor
        /// overwrites it with the source's value.
        /// </summary>
        DateTime dfecha = DateTime.Now;
        string sproceso = "";
        #endregion

        #region [CONSTRUCTOR]
        public ProcesoDto()
        {
        }

        public ProcesoDto(DateTime dfecha, string sproceso, string soidGrupo)
        {
            this.dfecha = dfecha;
            this.sproceso = sproceso;
        }

        public ProcesoDto(ProcesoDto dto)
        {
            this.dfecha = dto.dfecha;
            this.sproceso = dto.sproceso;
        }

        #endregion

        #region OBTENER Y ESTABLECER

        public DateTime dFecha { get { return dfecha; } set { dfecha = value; } }
        public string sProceso { get { return sproceso; } set { sproceso = value; } }
        #endregion

        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            // The date is written in the current culture's format.
            lineText += dFecha.ToString() + "|";
            lineText += sProceso + "|";

            return lineText;
        }
    }
}

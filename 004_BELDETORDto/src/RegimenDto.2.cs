/*
 * Holds a description and a string key in get/set properties, built empty, from both values, or as
 * a copy of another instance. ToString appends description|key| to the base class text.
 */
using System.Data.Common;

namespace BELDETOR.Dto
{
    public class RegimenDto : AbstractDto
    {
        #region [ATRIBUTOS]
        string sdescripcion = "";
        string scveRegimen = "";
        #endregion

        #region [CONSTRUCTOR]
        public RegimenDto() 
        {
        }
        public RegimenDto(string sdescripcion, string scveRegimen)
        {
            this.sdescripcion = sdescripcion;
            this.scveRegimen = scveRegimen;
        }
        public RegimenDto(RegimenDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.scveRegimen = dto.scveRegimen;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        /// <summary>
        /// This property reads and writes the scveRegimen field, which is the second constructor
        /// argument.
        /// </summary>
        public string sRegimen { get { return scveRegimen; } set { scveRegimen = value; } }
        #endregion

        /// <summary>
        /// Description "D" and key "K" give D|K| after the base text.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();

            lineText += sDescripcion + "|";
            lineText += sRegimen + "|";
            
            return lineText;
        }
    }
}

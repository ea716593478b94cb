/*
 * Holds a string identifier, a description and a short index in get/set properties, built empty,
 * from three values, or by copying another instance. ToString appends the three values to the base
 * class text, each followed by a pipe.
 */
namespace BELDETOR.Dto
{
    public class PermisoDto : AbstractDto
    {
        #region [ATRIBUTOS]
        string soidPermiso = "";
        string sdescripcion = "";
        /// <summary>
        /// A short that starts at 0; values outside -32768 to 32767 cannot be stored.
        /// </summary>
        short simergeIndex = 0;
        #endregion

        #region [CONSTRUCTOR]
        public PermisoDto() 
        {
        }
        public PermisoDto(string soidPermiso, string sdescripcion, short simergeIndex)
        {
            this.soidPermiso = soidPermiso;
            this.sdescripcion = sdescripcion;
            this.simergeIndex = simergeIndex;
        }
        public PermisoDto(PermisoDto dto)
        {
            this.soidPermiso = dto.soidPermiso;
            this.sdescripcion = dto.sdescripcion;
            this.simergeIndex = dto.simergeIndex;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public string sOIDPermiso { get { return soidPermiso; } set { soidPermiso = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        public short siMergeIndex { get { return simergeIndex; } set { simergeIndex = value; } }
        #endregion

        /// <summary>
        /// An instance built with the empty constructor adds ||0| to the base text. Identifier "X",
        /// description "Y" and 2 add X|Y|2|.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();

            lineText += sOIDPermiso + "|";
            lineText += sDescripcion + "|";
            lineText += siMergeIndex.ToString() + "|";

            return lineText;
        }
    }
}

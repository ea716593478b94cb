/*
 * Holds one permission record: a permission key, a description and a short merge index. It can be
 * built empty, from the three values, or as a copy. ToString appends the three values, each
 * followed by "|", after the base text.
 */
namespace BELDETOR.Dto
{
    /// <summary>
    /// ValueObject que encapsula un registro de la tabla Se_Permiso
    ///</summary>
    public class PermisoDto : AbstractDto
    {
        private string soidPermiso = "";
        private string sdescripcion = "";
        private short simergeIndex = 0;

        public PermisoDto() { }

        /// <summary>
        /// Stores the three arguments as given. Null strings are kept as null, and ToString would
        /// write them as empty entries.
        /// </summary>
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

        public string sOIDPermiso
        {
            get { return this.soidPermiso; }
            set { this.soidPermiso = value; }
        }
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        public short siMergeIndex
        {
            get { return this.simergeIndex; }
            set { this.simergeIndex = value; }
        }
        /// <summary>
        /// With key "A", description "B" and merge index 3, the text after the base part is
        /// "A|B|3|".
        /// </summary>
        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.sOIDPermiso + "|";
            msg += this.sDescripcion + "|";
            msg += this.siMergeIndex + "|";
            return msg;
        }
    }
}

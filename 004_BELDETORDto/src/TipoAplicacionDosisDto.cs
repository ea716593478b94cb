/*
 * Pairs an int key with a description string, defaulting to 0 and an empty string. Instances are
 * built empty, from the two values, or as a copy. ToString prints the key and then the
 * description, each with a trailing pipe, after base.ToString().
 */
namespace BELDETOR.Dto
{
    public class TipoAplicacionDosisDto : AbstractDto
    {
        private int icveTipoAplicacionDosis = 0;
        private string sdescripcion = "";

        #region Constructors
        public TipoAplicacionDosisDto() { }

        public TipoAplicacionDosisDto(int icveTipoAplicacionDosis, string sdescripcion)
        {
            this.icveTipoAplicacionDosis = icveTipoAplicacionDosis;
            this.sdescripcion = sdescripcion;
        }

        public TipoAplicacionDosisDto(TipoAplicacionDosisDto dto)
        {
            this.icveTipoAplicacionDosis = dto.icveTipoAplicacionDosis;
            this.sdescripcion = dto.sdescripcion;
        }
        #endregion Constructors


        #region Getter y Setter

        public int iCveTipoAplicacionDosis
        {
            get { return this.icveTipoAplicacionDosis; }
            set { this.icveTipoAplicacionDosis = value; }
        }

        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
        #endregion

        #region Metodos
        /// <summary>
        /// Example: (3, "X") yields the base text followed by 3|X|. A null description leaves 3||.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.iCveTipoAplicacionDosis + "|";
            row = row + this.sDescripcion + "|";
            return row;
        }
        #endregion Metodos
    }
}

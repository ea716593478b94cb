/*
 * Holds an integer key and a description, with parameterless, positional and copy constructors.
 * ToString appends both values after the base text as segments that each end in "|".
 */
namespace BELDETOR.Dto
{
    public class TipoAplicacionDosisDto : AbstractDto
    {
        /// <summary>
        /// The defaults are 0 and "", so a parameterless instance prints "0||" after the base text.
        /// A null description also prints as an empty segment.
        /// </summary>
        private int icveTipoAplicacionDosis = 0;
        private string sdescripcion = "";

        public TipoAplicacionDosisDto()
        {

        }

        public TipoAplicacionDosisDto(int icveTipoAplicacionDosis, string sdescripcion)
        {
            this.icveTipoAplicacionDosis = icveTipoAplicacionDosis;
            this.sdescripcion = sdescripcion;
        }
        /// <summary>
        /// Copies both fields. A null dto throws NullReferenceException.
        /// </summary>
        public TipoAplicacionDosisDto(TipoAplicacionDosisDto dto)
        {
            this.icveTipoAplicacionDosis = dto.icveTipoAplicacionDosis;
            this.sdescripcion = dto.sdescripcion;
        }
        public int iCveTipoAplicacionDosis { get { return icveTipoAplicacionDosis; } set { icveTipoAplicacionDosis = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += iCveTipoAplicacionDosis.ToString() + "|";
            cadena += sDescripcion + "|";
            return cadena;
        }
    }
}

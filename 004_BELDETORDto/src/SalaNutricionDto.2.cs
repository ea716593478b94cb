/*
 * Holds a sequence number, a room key, a minimum and a maximum age each with its own unit text,
 * and a description. It has parameterless, positional and copy constructors. ToString writes all
 * seven values after the base text as segments that each end in "|".
 */
namespace BELDETOR.Dto
{
    public class SalaNutricionDto : AbstractDto
    {
        private int iconsecutivo = 0;
        private string scveNumeroSala = "";
        /// <summary>
        /// Nothing here checks that iedadMinima is not above iedadMaxima, or that the two units
        /// agree. Each age keeps its own unit text, so comparing ages needs both the number and the
        /// unit.
        /// </summary>
        private int iedadMinima = 0;
        private string sunidadEdadMinima = "";
        private int iedadMaxima = 0;
        private string sunidadEdadMaxima = "";
        private string sdescripcion = "";

        public SalaNutricionDto()
        {

        }

        /// <summary>
        /// Arguments are stored as given, with no check. A null string argument leaves that field
        /// null instead of "".
        /// </summary>
        public SalaNutricionDto(int iconsecutivo, string scveNumeroSala, int iedadMinima,
            string sunidadEdadMinima, int iedadMaxima, string sunidadEdadMaxima, string sdescripcion)
        {
            this.iconsecutivo = iconsecutivo;
            this.scveNumeroSala = scveNumeroSala;
            this.iedadMinima = iedadMinima;
            this.sunidadEdadMinima = sunidadEdadMinima;
            this.iedadMaxima = iedadMaxima;
            this.sunidadEdadMaxima = sunidadEdadMaxima;
            this.sdescripcion = sdescripcion;
        }
        /// <summary>
        /// Copies all seven fields. A null dto throws NullReferenceException.
        /// </summary>
        public SalaNutricionDto(SalaNutricionDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.iedadMinima = dto.iedadMinima;
            this.sunidadEdadMinima = dto.sunidadEdadMinima;
            this.iedadMaxima = dto.iedadMaxima;
            this.sunidadEdadMaxima = dto.sunidadEdadMaxima;
            this.sdescripcion = dto.sdescripcion;
        }
        public int iConsecutivo { get { return iconsecutivo; } set { iconsecutivo = value; } }
        public string sCveNumeroSala { get { return scveNumeroSala; } set { scveNumeroSala = value; } }
        public int iEdadMinima { get { return iedadMinima; } set { iedadMinima = value; } }
        public string sUnidadEdadMinima { get { return sunidadEdadMinima; } set { sunidadEdadMinima = value; } }
        public int iEdadMaxima { get { return iedadMaxima; } set { iedadMaxima = value; } }
        public string sUnidadEdadMaxima { get { return sunidadEdadMaxima; } set { sunidadEdadMaxima = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        /// <summary>
        /// For example, 1, "S1", 6, "M", 12, "M" and "D" give the base text, then
        /// "1|S1|6|M|12|M|D|". Null strings print as empty segments.
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += iConsecutivo.ToString() + "|";
            cadena += sCveNumeroSala + "|";
            cadena += iEdadMinima.ToString() + "|";
            cadena += sUnidadEdadMinima + "|";
            cadena += iEdadMaxima.ToString() + "|";
            cadena += sUnidadEdadMaxima + "|";
            cadena += sDescripcion + "|";
            return cadena;
        }
    }
}

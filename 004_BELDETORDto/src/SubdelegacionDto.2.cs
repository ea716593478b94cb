/*
 * Holds two keys, a description and six further string parts, all strings that default to "". It
 * has parameterless, positional and copy constructors. ToString writes the nine values after the
 * base text in declaration order, each followed by "|".
 */
namespace BELDETOR.Dto
{
    public class SubdelegacionDto : AbstractDto
    {
        /// <summary>
        /// The "" defaults hold only for the parameterless constructor. The positional constructor
        /// stores whatever it receives, null included, and a null value later prints as an empty
        /// segment.
        /// </summary>
        private string scveDelegacion = "";
        private string scveSubdelegacion = "";
        private string sdescripcion = "";
        private string scalle = "";
        private string snumeroExterior = "";
        private string snumeroInterior = "";
        private string scodigoPostal = "";
        private string scolonia = "";
        private string sciudad = "";

        public SubdelegacionDto()
        {

        }

        /// <summary>
        /// All nine parameters are strings in field order, so swapping two arguments still compiles
        /// and stores the values in the wrong fields. Keep call sites in the listed order.
        /// </summary>
        public SubdelegacionDto(string scveDelegacion, string scveSubdelegacion,
            string sdescripcion, string scalle, string snumeroExterior,
            string snumeroInterior, string scodigoPostal,
            string scolonia, string sciudad)
        {
            this.scveDelegacion = scveDelegacion;
            this.scveSubdelegacion = scveSubdelegacion;
            this.sdescripcion = sdescripcion;
            this.scalle = scalle;
            this.snumeroExterior = snumeroExterior;
            this.snumeroInterior = snumeroInterior;
            this.scodigoPostal = scodigoPostal;
            this.scolonia = scolonia;
            this.sciudad = sciudad;
        }
        /// <summary>
        /// Copies all nine fields. A null dto throws NullReferenceException.
        /// </summary>
        public SubdelegacionDto(SubdelegacionDto dto)
        {
            this.scveDelegacion = dto.scveDelegacion;
            this.scveSubdelegacion = dto.scveSubdelegacion;
            this.sdescripcion = dto.sdescripcion;
            this.scalle = dto.scalle;
            this.snumeroExterior = dto.snumeroExterior;
            this.snumeroInterior = dto.snumeroInterior;
            this.scodigoPostal = dto.scodigoPostal;
            this.scolonia = dto.scolonia;
            this.sciudad = dto.sciudad;
        }
        public string sCveDelegacion { get { return scveDelegacion; } set { scveDelegacion = value; } }
        public string sCveSubdelegacion { get { return scveSubdelegacion; } set { scveSubdelegacion = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        public string sCalle { get { return scalle; } set { scalle = value; } }
        public string sNumeroExterior { get { return snumeroExterior; } set { snumeroExterior = value; } }
        public string sNumeroInterior { get { return snumeroInterior; } set { snumeroInterior = value; } }
        public string sCodigoPostal { get { return scodigoPostal; } set { scodigoPostal = value; } }
        public string sColonia { get { return scolonia; } set { scolonia = value; } }
        public string sCiudad { get { return sciudad; } set { sciudad = value; } }
        /// <summary>
        /// The nine values are written in the same order as the constructor parameters. With
        /// sCveDelegacion "01", sCveSubdelegacion "02" and the rest "", the output is the base
        /// text, then "01|02|" followed by seven "|".
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            cadena += sCveDelegacion + "|";
            cadena += sCveSubdelegacion + "|";
            cadena += sDescripcion + "|";
            cadena += sCalle + "|";
            cadena += sNumeroExterior + "|";
            cadena += sNumeroInterior + "|";
            cadena += sCodigoPostal + "|";
            cadena += sColonia + "|";
            cadena += sCiudad + "|";
            return cadena;
        }
    }
}

/*
 * Holds a row of four values: a nullable short code, a description, an int count and an action
 * string. It has empty, full and copy constructors, and a ToString that pipe-joins the values
 * after the base class text.
 */
namespace BELDETOR.Dto 
{
    public class CatIndPesoDto : AbstractDto
    {
        /// <summary>
        /// Nullable, but it starts at 0 rather than null. Once it is set to null, ToString writes
        /// an empty segment for it.
        /// </summary>
        private short? icveindpeso = 0;
        private string sdsindpeso = "";
        private int inumdesviacion = 0;
        private string saccion = "";

        public CatIndPesoDto() : base() { }

        public CatIndPesoDto(short? icveindpeso, string sdsindpeso, int inumdesviacion, string saccion)
        {
            this.icveindpeso = icveindpeso;
            this.sdsindpeso = sdsindpeso;
            this.inumdesviacion = inumdesviacion;
            this.saccion = saccion;
        }

        /// <summary>
        /// Copies the four fields. A null argument throws NullReferenceException, and base state
        /// comes from the base class's parameterless constructor.
        /// </summary>
        public CatIndPesoDto(CatIndPesoDto dto)
        {
            this.icveindpeso = dto.icveindpeso;
            this.sdsindpeso = dto.sdsindpeso;
            this.inumdesviacion = dto.inumdesviacion;
            this.saccion = dto.saccion;
        }

        public short? iCveIndPeso { get { return icveindpeso; } set { icveindpeso = value; } }

        public string sDsIndPeso { get { return sdsindpeso; } set { sdsindpeso = value; } }

        public int iNumDesviacion { get { return inumdesviacion; } set { inumdesviacion = value; } }

        public string sAccion { get { return saccion; } set { saccion = value; } }

        /// <summary>
        /// For code 2, description "Bajo", 1 and action "X", the text after the base part is
        /// "2|Bajo|1|X|", ending with a pipe.
        /// </summary>
        public override string ToString()
        {
            string skey = "";
            skey += base.ToString();
            skey += (iCveIndPeso) + "|";
            skey += (sDsIndPeso) + "|";
            skey += (iNumDesviacion) + "|";
            skey += (sAccion) + "|";
            return skey;
        }
    }
}

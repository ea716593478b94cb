/*
 * Pairs a key identifier string with a description and prints both, each ending in a pipe, after
 * the base class text. Both start empty. They can be set together in the constructor or separately
 * through the properties, and they copy from another instance.
 */
namespace BELDETOR.Dto
{
    public class LlaveDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string soidLlave = "";
        private string sdescripcion = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public LlaveDto()
        {
        }
        
        /// <summary>
        /// Neither argument is validated, so null is stored and later prints as an empty field.
        /// </summary>
        public LlaveDto(string soidLlave, string sdescripcion)
        {
            this.soidLlave = soidLlave;
            this.sdescripcion = sdescripcion;
        }
        
        /// <summary>
        /// A null dto throws NullReferenceException; otherwise both strings are shared, which is
        /// safe to rely on because strings are immutable.
        /// </summary>
        public LlaveDto(LlaveDto dto)
        {
            this.soidLlave = dto.soidLlave;
            this.sdescripcion = dto.sdescripcion;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sOIDLlave
        {
            get { return soidLlave; }
            set { soidLlave = value; }
        }
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // For key "A1" and description "Main", the appended part is "A1|Main|".
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += sOIDLlave + "|";
            sResultado += sDescripcion + "|";
            return sResultado;
        }
    }
}

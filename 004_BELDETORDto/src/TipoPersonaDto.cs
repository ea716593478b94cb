/*
 * Names a person type by a description and an integer key, which default to empty and 0. Values
 * are set through the constructor, a copy or the properties, and ToString writes them
 * pipe-separated.
 */
namespace BELDETOR.Dto
{
    public class TipoPersonaDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private string sdescripcion = "";
        private int icveTipoPersona = 0;        
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public TipoPersonaDto() 
        {
        }
        
        /// <summary>
        /// Argument order is description then key; both are stored without checks, so 0 or negative
        /// keys are accepted.
        /// </summary>
        public TipoPersonaDto(string sdescripcion, int icveTipoPersona) 
        {
            this.sdescripcion = sdescripcion;
            this.icveTipoPersona = icveTipoPersona;
        }
        
        /// <summary>
        /// Both members are a string and an int, so the copy is independent; a null dto throws
        /// NullReferenceException.
        /// </summary>
        public TipoPersonaDto(TipoPersonaDto dto) 
        {
            this.sdescripcion = dto.sdescripcion;
            this.icveTipoPersona = dto.icveTipoPersona;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }
        public int iCveTipoPersona
        {
            get { return icveTipoPersona; }
            set { icveTipoPersona = value; }
        }

        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // A description "Staff" with key 2 appends "Staff|2|".
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += sDescripcion + "|";
            sResultado += iCveTipoPersona + "|";
            return sResultado;
        }
    }
}

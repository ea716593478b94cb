/*
 * Carries two string values, sCveGrupoDocumento and sCveEstadoCivil, as a plain data object. It
 * can be built empty, from both values, or as a field-by-field copy of another instance, and both
 * values start as empty strings rather than null.
 */
namespace BELDETOR.Dto
{
	public class GrupoDocEstadoCivilDto: AbstractDto
	{
        private string scveGrupoDocumento = "";
        private string scveEstadoCivil = "";

        public GrupoDocEstadoCivilDto() { }

        public GrupoDocEstadoCivilDto(string scveGrupoDocumento, string scveEstadoCivil)
        {
            this.scveGrupoDocumento = scveGrupoDocumento;
            this.scveEstadoCivil = scveEstadoCivil;
        }

        public GrupoDocEstadoCivilDto(GrupoDocEstadoCivilDto dto)
        {
            this.scveGrupoDocumento = dto.scveGrupoDocumento;
            this.scveEstadoCivil = dto.scveEstadoCivil;
        }

        public string sCveGrupoDocumento
        {
            get { return this.scveGrupoDocumento; }
            set { this.scveGrupoDocumento = value;}
        }
        
        public string sCveEstadoCivil
        {
            get { return this.scveEstadoCivil; }
            set { this.scveEstadoCivil = value; }
        }

       /// <summary>
       /// Appends each value after the base text with a trailing pipe, so values "A" and "B" add
       /// "A|B|" after whatever the base writes.
       /// </summary>
       public override string ToString()
       {
          string str = "";
          str += base.ToString();
          str = str + this.sCveGrupoDocumento + "|";
          return (str + this.sCveEstadoCivil + "|");
       }

    }
}

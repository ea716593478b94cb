/*
 * Carries sOIDPermiso and sNombre as strings that start empty, with constructors for an empty
 * object, both values, or a copy of another instance.
 */
namespace BELDETOR.Dto
{
    public class PantallaDto : AbstractDto
    {
        private string soidPermiso = "";
        private string snombre = "";

        public PantallaDto() { }

        public PantallaDto(string soidPermiso, string snombre)
        {
            this.soidPermiso = soidPermiso;
            this.snombre = snombre;
        }

        public PantallaDto(PantallaDto dto)
        {
            this.soidPermiso = dto.soidPermiso;
            this.snombre = dto.snombre;
        }

        public string sOIDPermiso
        {
            get { return this.soidPermiso; }
            set { this.soidPermiso = value;}
            
        }

        public string sNombre
        {
            get { return this.snombre; }
            set { this.snombre = value; }
        }

       /// <summary>
       /// Adds sOIDPermiso then sNombre after the base text, each closed by a pipe, so a null
       /// sNombre leaves a bare trailing "|".
       /// </summary>
       public override string ToString()
       {
          string str = "";
          str += base.ToString();
          str = str + this.sOIDPermiso + "|";
          return (str + this.sNombre + "|");
       }

    }
}

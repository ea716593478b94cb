using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Status catalogue entry with an integer key and a description. The defaults are 0 and "". It
    /// defines no StartNullDto of its own.
    /// </summary>
    public class EstatusDto : AbstractDto
    {
        private string sdescripcion = "";

        private Int32 icveEstatus = 0;


        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public EstatusDto()
        { }


        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="sdescripcion"></param>
        /// <param name="icveEstatus"></param>
        public EstatusDto(string sdescripcion, Int32 icveEstatus)
        {
            // The description is the first argument and the key the second.
            this.sdescripcion = sdescripcion;
            this.icveEstatus = icveEstatus;
        }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public EstatusDto(EstatusDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.icveEstatus = dto.icveEstatus;
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescripcion
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { this.sdescripcion = value; }
        }


        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iCveEstatus
        /// </summary>
        public Int32 iCveEstatus
        {
            get { return icveEstatus; }
            set { this.icveEstatus = value; }
        }

        //METODOS
        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override String ToString()
        {
            String result = "";
            result += base.ToString();
            // Prints the description, then the key. For example, "Activo|1|" follows the base
            // text.
            result += this.sDescripcion + "|";
            result += this.iCveEstatus + "|";
            return result;
        }
    }
}

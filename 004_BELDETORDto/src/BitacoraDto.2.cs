using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class BitacoraDto:AbstractDto
    {
        #region Constructores
        /// <summary>
        /// Constructor por defecto
        /// </summary>
        public  BitacoraDto () { }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="soidbitacora">OID asignado a la bitacora</param>
        /// <param name="snombreusuario">valor del nombre del usuario que realiza una acción</param>
        /// <param name="stipo">valor del tipo de acción que se realiza en la bitacora</param>
        /// <param name="sdescripcion">valor de descripción de la acción realizada</param>
        /// <param name="dfecha">valor de fecha de la acción realizada</param>
        public BitacoraDto (string soidbitacora, string snombreusuario, string stipo, string sdescripcion, DateTime dfecha)
        {
            // The parameters share the field names, so this. is required to store into the fields.
            this.soidbitacora = soidbitacora;
            this.snombreusuario = snombreusuario;
            this.stipo = stipo;
            this.sdescripcion = sdescripcion;
            this.dfecha = dfecha;
        }

        /// <summary>
        /// Constructor que recibe un objeto BitacoraDto
        /// </summary>
        /// <param name="dto">Una clase del BitacoraDto</param>
        public BitacoraDto(BitacoraDto dto)
        {
            // Strings are shared with the source, which is enough since they are immutable; the
            // source must not be null.
            this.soidbitacora = dto.soidbitacora;
            this.snombreusuario = dto.snombreusuario;
            this.stipo = dto.stipo;
            this.sdescripcion = dto.sdescripcion;
            this.dfecha = dto.dfecha;
        }
        #endregion

        #region Variables
        /// <summary>
        /// These are declared after the constructors, but field initializers still run before any
        /// constructor body, so the parameterised constructors overwrite these defaults.
        /// </summary>
        private string soidbitacora = "";
        private string snombreusuario = "";
        private string stipo = "";
        private string sdescripcion = "";
        private DateTime dfecha = DateTime.Now;
        #endregion

        #region DTO
        
        #region BitacoraDTO
       
        /// <summary>
        /// Propiedad String para obtener o asignar valor del OID de la bitacora
        /// </summary>
        public string sOIDBitacora
        {
            get { return soidbitacora; }
            set 
            {
                // The setters store the value as given; a null string is kept and later traces as
                // an empty slot.
                soidbitacora = value; ;
            }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar valor del nombre del usuario de la acción realizada
        /// </summary>
        public string sNombreUsuario
        {
            get { return snombreusuario; }
            set 
            {
                snombreusuario = value;
            }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar valor del tipo de acción realizada
        /// </summary>
        public string sTipo
        {
            get { return stipo; }
            set 
            {
                stipo = value;
            }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar valor de la descripción de la acción realizada
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set 
            {
                sdescripcion = value;
            }
        }

        /// <summary>
        /// Propiedad DateTime para obtener o asignar valor de la fecha de la acción realizada
        /// </summary>
        public DateTime dFecha
        {
            get { return dfecha; }
            set 
            {
                dfecha = value;
            }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto BitacoraDto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// sOIDBitacora|sNombreUsuario|sTipo|sDescripcion|dFecha\n</returns>
        public override string ToString()
        {
            string traza = "";
            traza += base.ToString();
            traza += sOIDBitacora + "|";
            traza += sNombreUsuario + "|";
            traza += sTipo + "|";
            traza += sDescripcion + "|";
            // Prints the full date and time in the current culture, and like every field here, the
            // last one also ends in "|".
            traza += dFecha.ToString() + "|";
            return traza;
        }
    }
}

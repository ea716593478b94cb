using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Esb;


namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase del comando InscripcionCalculaDisponibilidadCmd.
    /// Se encarga de calcular la disponibilidad de una sala.
    /// </summary>
    public class InscripcionCalculaDisponibilidadCmd : AbstractCmd
    {
        private string cCveNumeroSala;
        private int idisponibilidad;


        /// <summary>
        /// Constructor del comando InscripcionCalculaDisponibilidadCmd.
        /// </summary>
        /// <param name="cNumeroSala">Número de sala.</param>
        public InscripcionCalculaDisponibilidadCmd(string cNumeroSala)
        {
            cCveNumeroSala = cNumeroSala;
            bIsEncrypted = true;
        }

        /// <summary>
        /// Método para obtener el nombre de InscripcionCalculaDisponibilidad.
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "InscripcionCalculaDisponibilidad";
        }

        /// <summary>
        /// Método para obtener el error.
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            return "";
        }

        /// <summary>
        /// Método para habilitar transacciones.
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Método para la validación de datos.
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Método para la ejecución del comando de cálculo de disponibilidad.
        /// Asigna a una variable la respuesta del método.
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool bResultado = true;
                // The command always reports success. The count of free places is read afterwards
                // through GetValidaDisponibilidad.
                idisponibilidad = ValidaDisponibilidad(cCveNumeroSala);
            return bResultado;
        }

        /// <summary>
        /// Método para obtener la respuesta de la validación.
        /// </summary>
        /// <returns></returns>
        public int GetValidaDisponibilidad()
        {
            return idisponibilidad;
        }

        /// <summary>
        /// The key is encrypted before the permission lookup, so the stored unit permissions are
        /// compared in their encrypted form.
        /// </summary>
        private bool EsUnidadValida(string sKey)
        {
            bool bResultado = false;
            PermisoUnidadesDao puDAO = new PermisoUnidadesDao(sqlConnection, sqlTransaction);
            EncriptaConfig encriptador = new EncriptaConfig();
            string sClaveEncriptada = encriptador.Encriptar(sKey);
            return bResultado = puDAO.GetPermisoUnidad(sClaveEncriptada);
        }

        private int ValidaDisponibilidad(string cCveNumeroSala)
        {
            SalaDao salDao = new SalaDao(sqlConnection, sqlTransaction);
            // This returns the iDisponibles field of the availability row for the given room
            // number.
            return salDao.DISPONIBILIDAD_POR_SALA(cCveNumeroSala).iDisponibles;
        }



    }
}

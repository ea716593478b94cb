using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    /// <summary>
    /// Reports the result of checking whether the centre has any attendance record.
    /// </summary>
    public class PlacaEsGuarderiaNuevaCmd : AbstractCmd
    {
        private bool _esGuarderiaNueva = false;
              
        
        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaEsGuarderiaNuevaCmd()
        {          
            bIsEncrypted = true;
        }

        /// <summary>
        /// Funcion para obtener el nombre de comando
        /// </summary>
        /// <returns>Contiene el nombre</returns>
        protected override string GetName()
        {
            return "PlacaEsGuarderiaNuevaCmd";
        }

        /// <summary>
        /// Especifica si son las operaciones realizadas son tansaccionables
        /// </summary>
        /// <returns>Falso</returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Funcion para realizar validaciones
        /// </summary>
        /// <returns>Falso sino pasa las validaciones</returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Funcion para obtener los argumentos del comando
        /// </summary>
        /// <returns>Parametros de entrada</returns>
        protected override string GetArgumentString()
        {            
            return string.Empty;
        }

        /// <summary>
        /// Funcion que realiza todas las operaciones del Cmd
        /// </summary>
        /// <returns>TRUE sino hay error</returns>
        protected override bool PerformOperation()
        {
            var oAsistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            // The field holds the value of EXIST_ANY_ASISTENCIA as it stands, with no negation, so
            // true means a record exists despite the field's name.
            _esGuarderiaNueva = oAsistenciaDao.EXIST_ANY_ASISTENCIA();

            return true;
        }


        /// <summary>
        /// False until PerformOperation has run, which reads the same as "no attendance records".
        /// </summary>
        public bool GetResult()
        {            
            return _esGuarderiaNueva;
        }
    }
}

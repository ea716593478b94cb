using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;


namespace BELDETOR.Command.Interfases
{
    /// <summary>
    /// Clase que busca los envios acuse
    /// </summary>
    public class IntBuscarEnviosAcuseCmd : AbstractCmd
    {
        /// <summary>
        /// Propiedades 
        /// </summary>
        List<BitacoraEnviosDto> listEnviosDto;


        /// <summary>
        /// Método constructor
        /// </summary>
        public IntBuscarEnviosAcuseCmd()
        {
           
        }


        /// <summary>
        /// Obtiene el nombre de la clase
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "IntBuscarEnviosAcuseCmd";
        }

        /// <summary>
        ///  parámetros enviados  en el comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            // The command takes no input, so the logged argument text is empty.
            return "";
        }

        /// <summary>
        /// Indica si el comando es transaccional
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Indica si la entrada al comando es válida
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Indica si la operación fue realizada
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            // This always reports success, whatever the search returns.
            bool banderaReturn = true;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            // Whatever SEARCH_ENVIOS returns, an empty list or null included, is handed out
            // unchanged by GetResult.
            listEnviosDto=bitacoraEnviosDao.SEARCH_ENVIOS();

            return banderaReturn;
        }
        /// <summary>
        /// Método que obtiene el resultado del comando
        /// </summary>
        /// <returns></returns>
        public List<BitacoraEnviosDto> GetResult()
        {
            // Null until PerformOperation has run.
            return listEnviosDto;
        }
    }
}

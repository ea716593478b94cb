using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.Interfases
{
    /// <summary>
    /// Clase que busca ultimo folio envio
    /// </summary>
    public class IntBuscarUltimoFolioEnvioCmd : AbstractCmd
    {
        /// <summary>
        /// Propiedades
        /// </summary>
        BitacoraEnvioExtendedDto result = null;
        /// <summary>
        /// Filter for GET_FOLIO_ENVIO, also used for the logged argument text.
        /// </summary>
        BitacoraEnviosDto bitacoraEnvioDto;
        
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="dto"></param>
        public IntBuscarUltimoFolioEnvioCmd(BitacoraEnviosDto dto)
        {
            bitacoraEnvioDto = dto;
        }

        /// <summary>
        /// Obtiene el nombre de la clase
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "IntBuscarUltimoFolioEnvioCmd";
        }
       
        /// <summary>
        ///  parámetros enviados  en el comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            // Throws NullReferenceException if the constructor received null.
            return bitacoraEnvioDto.ToString();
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
            bool banderaReturn = true;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            // The DAO result is stored as is, null included. Success is reported regardless.
            result = bitacoraEnviosDao.GET_FOLIO_ENVIO(bitacoraEnvioDto);
            
           
            return banderaReturn;
        }

        /// <summary>
        /// Método que obtiene el resultado del comando
        /// </summary>
        /// <returns></returns>
        public BitacoraEnvioExtendedDto  GetResult()
        {
            // Null before PerformOperation runs.
            return result;
        }
    }
}

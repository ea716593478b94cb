using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Interfases;
using BELDETOR.Dto;
using BELDETOR.Dto.Interfases;

namespace BELDETOR.Command.Interfases
{
    /// <summary>
    /// Comando que obtiene el total de inscritos vigenciados por mes y estancia
    /// </summary>
    public class IntGetTotalInscritosVigenciadosCmd: AbstractCmd
    {
        /// <summary>
        /// Propiedades 
        /// </summary>
        PRE_VigenciaDerechoCierreDtoExtendedDto dtoVigenciasCierre;
        /// <summary>
        /// Result of GET_TOTAL_INSCRITOS_VIGENCIADOS, filled by PerformOperation.
        /// </summary>
        TotalInscritosVigenciadosDto dtoInscritosVigenciados;
        /// <summary>
        /// Result of GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS, which is queried with the same filter.
        /// </summary>
        TotalInscritosVigenciadosDto dtoInscritosVigenciadosSalas;


        /// <summary>
        /// Método constructor
        /// </summary>
        /// <param name="dto"></param>
        public IntGetTotalInscritosVigenciadosCmd(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
        {
            dtoVigenciasCierre = dto;
            
            this.bIsEncrypted = true;
        }


        /// <summary>
        /// Obtiene el nombre de la clase
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "IntGetTotalInscritosVigenciadosCmd";
        }

        /// <summary>
        ///  parámetros enviados  en el comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            // Throws NullReferenceException if the constructor received null.
            return dtoVigenciasCierre.ToString();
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
            // Always reports success. Both results are stored as the DAO returns them, null
            // included.
            bool banderaReturn = true;
            TotalInscritosVigenciasDao vigenciasDao = new TotalInscritosVigenciasDao(sqlConnection, sqlTransaction);
            // Both queries use the same dto, so they refer to the same month and stay.
            dtoInscritosVigenciados = vigenciasDao.GET_TOTAL_INSCRITOS_VIGENCIADOS(dtoVigenciasCierre);
            dtoInscritosVigenciadosSalas = vigenciasDao.GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS(dtoVigenciasCierre);

            return banderaReturn;
        }

        /// <summary>
        /// Obtiene el resultado del comando.
        /// </summary>
        /// <returns></returns>
        public TotalInscritosVigenciadosDto GetResultInscritosVigenciados()
        {
            // Null until PerformOperation has run.
            return dtoInscritosVigenciados;
        }

        public TotalInscritosVigenciadosDto GetResultInscritosVigenciadosSalas()
        {
            return dtoInscritosVigenciadosSalas;
        }

        

    }
}

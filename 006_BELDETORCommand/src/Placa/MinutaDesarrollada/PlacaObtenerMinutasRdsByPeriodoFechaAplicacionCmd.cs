using BELDETOR.Dto.Placa;
using BELDETOR.Dao.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    /// <summary>
    /// Reads developed-menu detail rows selected by the period and application date carried in the
    /// given DTO. It only reads.
    /// </summary>
    public class PlacaObtenerMinutasRdsByPeriodoFechaAplicacionCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;

        //valor que retorna el comando
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;
        #endregion

        #region Constructor
        public PlacaObtenerMinutasRdsByPeriodoFechaAplicacionCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            dtoParam = dto;
        }
        #endregion

        #region Implementacion clase Abstracta

        /// <summary>
        /// metodo que lleva a cabo la operacion del comando
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool flag = false;

            MinutaRdsDao daoMinutaRds = new MinutaRdsDao(sqlConnection, sqlTransaction);

            listDtoReturn = daoMinutaRds.READ_MINUTAS_RDS_BY_PERIODO_FECHA_APLICACION(dtoParam);
            // Only null counts as failure. An empty list is reported as success, so callers must
            // check Count to tell whether any menus were found.
            flag = listDtoReturn != null;

            return flag;
        }

        /// <summary>
        /// metodo que regresa un objeto obtenido durante la operacion del comando
        /// </summary>
        /// <returns></returns>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> GetResultOperation()
        {
            // Null until PerformOperation has run.
            return listDtoReturn;
        }

        /// <summary>
        /// metodo que regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "PlacaObtenerMinutasRdsByPeriodoFechaAplicacionCmd";
        }

        /// <summary>
        /// metodo que indica si el comando utiliza transacciones de BD
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// metodo para realizar la validacion de los campos de entrada del comando
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// metodo para visualizar los argumentos del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            // The DTO passed to the constructor must not be null.
            return dtoParam.ToString();
        }
        #endregion
    }
}

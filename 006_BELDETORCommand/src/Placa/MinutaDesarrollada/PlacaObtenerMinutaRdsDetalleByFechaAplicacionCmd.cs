/*
 * Reads the detail rows of a developed menu that match the criteria carried in one detail DTO. It
 * does this through MinutaRdsDao on the inherited connection, and the command reports itself as
 * non-transactional. PerformOperation stores the list and GetResultOperation returns it, and the
 * list stays null until the operation has run.
 */
using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerMinutaRdsDetalleByFechaAplicacionCmd : AbstractCmd
    {
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaObtenerMinutaRdsDetalleByFechaAplicacionCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            dtoParam = dto;
            bIsEncrypted = true;
        }

        /// <summary>
        /// Realiza la operacion indicada
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bReturn = false;
            MinutaRdsDao parametrosDao = new MinutaRdsDao(sqlConnection, sqlTransaction);
            listDtoReturn = parametrosDao.SEARCH_MINUTA_RDS_DETALLE_BY_FECHA_APLICACION(dtoParam);
            // Success means at least one row. An empty list makes the operation return false,
            // although the list is still stored. Count is read directly, so the DAO must hand back
            // a list and not null.
            bReturn = (listDtoReturn.Count > 0);
            return bReturn;
        }

        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> GetResultOperation()
        {
            // Returns null if PerformOperation has not run yet.
            return listDtoReturn;
        }


        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaObtenerMinutaRdsDetalleByFechaAplicacionCmd";
        }

        /// <summary>
        /// Indica si es transaccional
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Indica si tiene un input valido
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Regresa los parametros de entrada
        /// </summary>
        protected override string GetArgumentString()
        {
            // The DTO passed to the constructor must be non-null, because its ToString is called
            // here.
            return dtoParam.ToString();
        }
    }
}

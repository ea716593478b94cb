/*
 * Reads the detail rows of substituted menus for the ration-concentrate criteria held in a detail
 * DTO. It uses MinutaRdsSustituidaDao rather than MinutaRdsDao, on the inherited connection and
 * with no transaction. PerformOperation stores the list and GetResultOperation returns it.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerMinutaSustituidaRdsDetalleByClaveConcentradoRacionesCmd : AbstractCmd
    {
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaObtenerMinutaSustituidaRdsDetalleByClaveConcentradoRacionesCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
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
            MinutaRdsSustituidaDao parametrosDao = new MinutaRdsSustituidaDao(sqlConnection, sqlTransaction);
            listDtoReturn = parametrosDao.SEARCH_MINUTAS_SUSTITUIDAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES(dtoParam);
            // An empty list makes the operation report failure, although the list is still stored.
            // Count is read directly, so a null list from the DAO would throw an exception instead
            // of returning false.
            bReturn = (listDtoReturn.Count > 0);
            return bReturn;
        }

        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> GetResultOperation()
        {
            // Returns null until PerformOperation has run.
            return listDtoReturn;
        }


        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaAsignarFrutasAguaPlatilloMinutaRdsByClaveConcentradoRacionesCmd";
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
            // The DTO given to the constructor must be non-null, because its ToString is called
            // here.
            return dtoParam.ToString();
        }
    }
}

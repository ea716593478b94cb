/*
 * Reads the developed-menu detail rows for the ration-concentrate criteria held in a detail DTO,
 * through MinutaRdsDao on the inherited connection and with no transaction. PerformOperation
 * stores the list and GetResultOperation returns it afterward.
 */
using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerMinutasRdsDetalleByClaveConcentradoRacionesCmd : AbstractCmd
    {
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaObtenerMinutasRdsDetalleByClaveConcentradoRacionesCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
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
            listDtoReturn = parametrosDao.SEARCH_MINUTAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES(dtoParam);
            // At least one row is needed for success; an empty list gives false but is still kept
            // for GetResultOperation. Count is read directly, so the DAO must hand back a list and
            // not null.
            bReturn = (listDtoReturn.Count>0);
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
            return "PlacaObtenerMinutasRdsDetalleByClaveConcentradoRacionesCmd";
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
            // The constructor's DTO must be non-null, because its ToString is called here.
            return dtoParam.ToString();
        }
    }
}

/*
 * Reads the water and dish availability for the menu described by the detail DTO, through
 * MinutaRdsDao, with the command marked non-transactional. PerformOperation stores the list and
 * GetResultOperation hands it back, so the list is null until the operation has run.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerMinutaRdsDisponibilidadAguaPlatilloCmd : AbstractCmd
    {
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaObtenerMinutaRdsDisponibilidadAguaPlatilloCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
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
            listDtoReturn = parametrosDao.READ_DISPONIBILIDAD_AGUA_PLATILLO_BY_CLAVE_MINUTA(dtoParam);
            // Only a non-null list is required here, so an empty list still counts as success and
            // only a null result reports failure. This differs from the row-count checks used by
            // the detail searches.
            bReturn = (listDtoReturn != null);
            return bReturn;
        }

        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> GetResultOperation()
        {
            // Returns null if PerformOperation has not run or if the DAO returned null.
            return listDtoReturn;
        }


        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaObtenerMinutaRdsDisponibilidadAguaPlatilloCmd";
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

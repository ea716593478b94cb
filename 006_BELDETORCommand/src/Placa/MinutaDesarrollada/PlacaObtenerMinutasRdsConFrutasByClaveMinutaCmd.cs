/*
 * Reads the developed menus that have fruit, for the menu key carried in a detail DTO, through
 * MinutaRdsDao without a transaction. PerformOperation keeps the DAO's list and GetResultOperation
 * returns it, so the list is null until the operation has run.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerMinutasRdsConFrutasByClaveMinutaCmd : AbstractCmd
    {
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaObtenerMinutasRdsConFrutasByClaveMinutaCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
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
            listDtoReturn = parametrosDao.READ_MINUTAS_RDS_CON_FRUTAS_BY_CLAVE_MINUTA(dtoParam);
            // Only a null list means failure; an empty list still counts as success, because no
            // row count is checked.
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
            return "PlacaObtenerMinutasRdsConFrutasByClaveMinutaCmd";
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

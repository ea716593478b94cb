/*
 * Collects the data for a purchase-order report: the order detail rows that match the given DTO,
 * plus the personnel of one fixed category. PerformOperation runs both queries in order on the
 * same inherited connection and transaction. The two getters return the lists afterward, and both
 * lists are null until the operation has run.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Placa;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
     public class PlacaObtenerReporteOrdenCompraCmd : AbstractCmd
    {
        private tbl_Pca_OrdenCompra_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_OrdenCompra_DetalleExtendedDto> dtoReturn;
        private List<PersonalExtendedDto> listPersonal;    
        private PersonalDto personalDto = new PersonalDto();
         /// <summary>
        /// /constructor
        /// </summary>
         public PlacaObtenerReporteOrdenCompraCmd(tbl_Pca_OrdenCompra_DetalleExtendedDto dto)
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
            OrdenCompraDao parametrosDao = new OrdenCompraDao(sqlConnection, sqlTransaction);
            dtoReturn = parametrosDao.SEARCH_ORDEN_COMPRA_DETALLE_REPORTE(dtoParam);
            // Both queries always run. A null detail list does not skip the personnel query; it
            // only forces the combined result to false.
            bReturn = (dtoReturn != null);

            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            // The category is the fixed value 10 and is not taken from the input DTO.
            listPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(10);
            // Success needs both lists to be non-null, and empty lists still count. For example,
            // zero detail rows and three staff give true, while a null staff list gives false.
            bReturn = bReturn && (listPersonal != null);
            return bReturn;
        }

        public List<tbl_Pca_OrdenCompra_DetalleExtendedDto> GetResultOperation()
        {
            return dtoReturn;
        }
        public List<PersonalExtendedDto> GetPersonalN()
        {
            return listPersonal;
        }
        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaObtenerReporteOrdenCompraCmd";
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

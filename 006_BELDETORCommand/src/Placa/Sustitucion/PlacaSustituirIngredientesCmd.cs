using BELDETOR.Dao.Placa;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.Sustitucion
{
    /// <summary>
    /// Saves the ingredient substitution described by the parameter DTO.
    /// </summary>
    public class PlacaSustituirIngredientesCmd : AbstractCmd
    {
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private bool boolReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaSustituirIngredientesCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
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
            SustitucionIngredientesDao parametrosDao = new SustitucionIngredientesDao(sqlConnection, sqlTransaction);
            // The DAO's flag is kept for GetResultOperation and is also the command's outcome, so
            // a false from the DAO reports failure.
            boolReturn = parametrosDao.SET_SUSTITUCION_INGREDIENTES(dtoParam);
            bReturn = boolReturn;
            return bReturn;
        }

        public bool GetResultOperation()
        {
            return boolReturn;
        }


        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaSustituirIngredientesCmd";
        }

        /// <summary>
        /// Indica si es transaccional
        /// </summary>
        protected override bool IsTransactional()
        {
            // True because this command writes; the read commands in this module return false.
            return true;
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
            return dtoParam.ToString();
        }
    }
}

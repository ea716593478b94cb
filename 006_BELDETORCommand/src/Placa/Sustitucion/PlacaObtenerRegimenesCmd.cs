using System.Collections.Generic;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.Sustitucion
{
    /// <summary>
    /// Reads the full catalogue of diet regimes; the command takes no input.
    /// </summary>
    public class PlacaObtenerRegimenesCmd : AbstractCmd
    {
        private List<tbl_Pca_CatRegimenAlimenticioDto> listDtoReturn;

        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaObtenerRegimenesCmd()
        {
            bIsEncrypted = true;
        }

        /// <summary>
        /// Realiza la operacion indicada
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bReturn = false;
            CatRegimenesDao parametrosDao = new CatRegimenesDao(sqlConnection, sqlTransaction);
            // Count is read with no null check, so the DAO must return a list; an empty catalogue
            // makes the command report failure.
            listDtoReturn = parametrosDao.SEARCH_ALL_REGIMENES();
            bReturn = (listDtoReturn.Count > 0);
            return bReturn;
        }

        public List<tbl_Pca_CatRegimenAlimenticioDto> GetResultOperation()
        {
            return listDtoReturn;
        }


        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaObtenerRegimenesCmd";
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
            // There are no parameters, so the argument string is empty.
            return "";
        }
    }
}

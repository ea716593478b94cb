/*
 * Reads the ration concentrados through Pca_ConcentradoRacionesDao.SEARCH_CONCENTRADOS_RACIONES,
 * without a transaction and without arguments. It keeps the list for GetResult, so
 * PerformOperation must run before the result is read.
 */
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaObtenerConcentradosRacionesCmd : AbstractCmd
    {
        private List<BELDETOR.Dto.Pca_ConcentradoRacionesDto> _concentradosRaciones;

        public PlacaObtenerConcentradosRacionesCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerConcentradosRacionesCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool PerformOperation()
        {
            BELDETOR.Dao.Pca_ConcentradoRacionesDao daoConcentradoRaciones = new BELDETOR.Dao.Pca_ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            _concentradosRaciones = daoConcentradoRaciones.SEARCH_CONCENTRADOS_RACIONES();

            return true;
        }

        /// <summary>
        /// Null until PerformOperation has run; afterwards it returns the list exactly as the DAO
        /// returned it.
        /// </summary>
        public List<BELDETOR.Dto.Pca_ConcentradoRacionesDto> GetResult()
        {
            return _concentradosRaciones;
        }
    }
}

/*
 * Loads the list returned by Pca_ConcentradoRacionesDao.SEARCH_CONCENTRADOS_RACIONES without
 * requesting a transaction and hands it out through GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaObtenerConcentradosRacionesCmd : AbstractCmd
    {
        private List<Pca_ConcentradoRacionesDto> _concentradosRaciones;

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

        /// <summary>
        /// The command takes no parameters, so there is nothing to report as arguments.
        /// </summary>
        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool PerformOperation()
        {
            var pca_ConcentradoRacionesDao = new Pca_ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            _concentradosRaciones = pca_ConcentradoRacionesDao.SEARCH_CONCENTRADOS_RACIONES();
            return true;
        }

        /// <summary>
        /// Null until PerformOperation has run; afterwards it returns the DAO's list itself, not a
        /// copy.
        /// </summary>
        public List<Pca_ConcentradoRacionesDto> GetResult()
        {
            return _concentradosRaciones;
        }
    }
}

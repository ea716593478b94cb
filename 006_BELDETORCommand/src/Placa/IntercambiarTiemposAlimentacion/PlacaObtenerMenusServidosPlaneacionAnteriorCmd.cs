/*
 * For one feeding-schedule key, loads two menu lists from the same menu DAO: one from its
 * SECUENCIA query and one from its NO_SECUENCIA query. Both queries use the same key and the same
 * inherited connection and transaction. Each list has its own getter, which returns null until
 * PerformOperation has run.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    public class PlacaObtenerMenusServidosPlaneacionAnteriorCmd : AbstractCmd
    {
        /// <summary>
        /// The schedule key is the only input and is used unchanged for both queries. It is not
        /// part of the argument string, which is empty.
        /// </summary>
        private readonly int _iCveHorarioAlimentacion;
        private List<Pca_MenuDto> _listaMenusServidosPlaneacionInmediataAnteriorSecuecia;
        private List<Pca_MenuDto> _listaMenusServidosPlaneacionInmediataAnteriorNoSecuecia;

        public PlacaObtenerMenusServidosPlaneacionAnteriorCmd(int iCveHorarioAlimentacion)
        {
            _iCveHorarioAlimentacion = iCveHorarioAlimentacion;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerMenusServidosPlaneacionAnteriorCmd";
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
            return string.Empty;
        }

        protected override bool PerformOperation()
        {
            var pca_menuDao = new Pca_MenuDao(sqlConnection, sqlTransaction);
            // The two lists are kept apart rather than merged, so a caller reads each one through
            // its own getter.
            _listaMenusServidosPlaneacionInmediataAnteriorSecuecia = pca_menuDao.SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_SECUENCIA(_iCveHorarioAlimentacion);
            _listaMenusServidosPlaneacionInmediataAnteriorNoSecuecia = pca_menuDao.SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_NO_SECUENCIA(_iCveHorarioAlimentacion);
            return true;
        }

        public List<Pca_MenuDto> GetResultMenusServidosPlaneacionInmediataAnteriorSecuencia()
        {
            return _listaMenusServidosPlaneacionInmediataAnteriorSecuecia;
        }

        public List<Pca_MenuDto> GetResultMenusServidosPlaneacionInmediataAnteriorNoSecuencia()
        {
            return _listaMenusServidosPlaneacionInmediataAnteriorNoSecuecia;
        }
    }
}

/*
 * For one diet regime key, reads three related lists in one run: feeding schedules, menus and the
 * meal-time exchanges of the current plan. The constructor stores the key. PerformOperation builds
 * three DAOs on the same inherited connection and transaction and queries each of them with that
 * key. One getter per list returns the result, and each gives null until the operation has run.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    public class PlacaObtenerHorariosMenusIntercambiosRegimenCmd : AbstractCmd
    {
        /// <summary>
        /// This short key is the only filter for all three queries, and it is also the whole
        /// argument string.
        /// </summary>
        private readonly short _iCveCatRegimenAlimenticio;
        private List<Pca_HorarioAlimentacionDto> _listaHorariosAlimentacion;
        private List<Pca_MenuDto> _listaMenus;
        private List<Pca_IntercambioTiempoAlimentacionDto> _listaIntercambiosTiemAlim;

        public PlacaObtenerHorariosMenusIntercambiosRegimenCmd(short iCveCatRegimenAlimenticio)
        {
            _iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ObtenerHorariosMenusIntercambiosRegimenCmd";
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
            return _iCveCatRegimenAlimenticio.ToString();
        }

        protected override bool PerformOperation()
        {
            var pca_horarioAlimentacionDao = new Pca_HorarioAlimentacionDao(sqlConnection, sqlTransaction);
            var pca_menuDao = new Pca_MenuDao(sqlConnection, sqlTransaction);
            var pca_intercambioTiemAlimDao = new Pca_IntercambioTiempoAlimentacionDao(sqlConnection, sqlTransaction);
            // The three queries run one after another and take nothing from each other's results,
            // so their order here does not change what each list holds.
            _listaHorariosAlimentacion = pca_horarioAlimentacionDao.READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION(_iCveCatRegimenAlimenticio);
            _listaMenus = pca_menuDao.SEARCH_MENUS_INTERCAMBIO_TA(_iCveCatRegimenAlimenticio);
            _listaIntercambiosTiemAlim = pca_intercambioTiemAlimDao.SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL(_iCveCatRegimenAlimenticio);
            return true;
        }

        public List<Pca_HorarioAlimentacionDto> GetResultHorariosAlimentacion()
        {
            return _listaHorariosAlimentacion;
        }

        public List<Pca_MenuDto> GetResultMenus()
        {
            return _listaMenus;
        }

        public List<Pca_IntercambioTiempoAlimentacionDto> GetResultIntercambiosTiemposAlimentacion()
        {
            return _listaIntercambiosTiemAlim;
        }
    }
}

/*
 * Collects two inputs for the concentrated census report: the ration counts the DAO calculates
 * over a date range, and the personnel of a category chosen by the caller. The dates and the
 * category arrive through the constructor, the two DAO calls run one after the other on the
 * inherited connection and transaction, and each result list has its own getter. PerformOperation
 * returns true whenever neither call throws, so empty lists are not treated as failure.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ReporteConcentradoCenso
{
    public class PlacaObtenerInformacionReporteConcentradoCmd : AbstractCmd
    {
        private readonly DateTime _fechaInicioConteos;
        private readonly DateTime _fechaFinConteos;
        /// <summary>
        /// Passed as a short to SEARCH_PERSONAL_BY_CAT, the same call that
        /// PlacaObtenerOrdenCompraDetalleReporteCmd makes with a fixed 10.
        /// </summary>
        private readonly short _cveCategoriaPersonal;
        private List<Pca_CensoExtendedDto> _listaConteosConcentradoCenso;
        private List<PersonalExtendedDto> _listaPersonal;
        

        public PlacaObtenerInformacionReporteConcentradoCmd(DateTime fechaInicioConteos, DateTime fechaFinConteos, short cveCategoriaPersonal)
        {
            _fechaInicioConteos = fechaInicioConteos;
            _fechaFinConteos = fechaFinConteos;
            _cveCategoriaPersonal = cveCategoriaPersonal;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerInformacionReporteConcentradoCensoCmd";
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
            // DateTime.ToString uses the current culture's format, so this string varies with the
            // server's culture settings.
            return _fechaInicioConteos.ToString() + _fechaFinConteos.ToString() + _cveCategoriaPersonal.ToString();
        }

        protected override bool PerformOperation()
        {
            var censoDao = new Pca_CensoDao(sqlConnection, sqlTransaction);
            _listaConteosConcentradoCenso = censoDao.CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO(_fechaInicioConteos, _fechaFinConteos);

            var personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            _listaPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(_cveCategoriaPersonal);
            return true;
        }

        public List<Pca_CensoExtendedDto> GetResultConteosConcentradoCenso()
        {
            return _listaConteosConcentradoCenso;
        }

        public List<PersonalExtendedDto> GetResultPersonalNutricion()
        {
            return _listaPersonal;
        }
    }
}

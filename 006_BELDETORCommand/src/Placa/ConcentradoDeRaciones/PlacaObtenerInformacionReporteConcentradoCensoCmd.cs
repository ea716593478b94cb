/*
 * Gathers two independent data sets for one report: ration counts between two dates, and the
 * personnel of one category. PerformOperation runs both DAO queries one after the other on the
 * same inherited connection and transaction. The two getters hand back each list afterward, and
 * both lists are null until PerformOperation has run.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.Placa;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaObtenerInformacionReporteConcentradoCensoCmd : AbstractCmd
    {
        private readonly DateTime _fechaInicioConteos;
        private readonly DateTime _fechaFinConteos;
        private readonly short _cveCategoriaPersonal;
        private List<Pca_ConteosConcentradoRacionesDto> _listConcentradoRaciones;
        private List<PersonalExtendedDto> _listPersonal;

        public PlacaObtenerInformacionReporteConcentradoCensoCmd(DateTime fechaInicioConteos, DateTime fechaFinConteos,
            short cveCategoriaPersonal)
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
            // The three values are joined with no separator, so the category number follows the
            // end date's text directly; for example, category 3 appears as a trailing "3" after
            // that date. The date text follows the current culture's format.
            return _fechaInicioConteos.ToString() + _fechaFinConteos.ToString() + _cveCategoriaPersonal.ToString();
        }

        protected override bool PerformOperation()
        {
            var concentradoRacionesDao = new ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            _listConcentradoRaciones = concentradoRacionesDao.SEARCH_CONTEOS_CONCENTRADO_RACIONES_CENSO(
                _fechaInicioConteos, _fechaFinConteos);

            var personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            // The personnel query uses only the category key, so the date range does not filter
            // it.
            _listPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(_cveCategoriaPersonal);

            // Returns true whether either query found rows, found none or gave back null.
            return true;
        }

        public List<Pca_ConteosConcentradoRacionesDto> GetConcentradoRaciones()
        {
            return _listConcentradoRaciones;
        }

        public List<PersonalExtendedDto> GetPersonalNutricion()
        {
            return _listPersonal;
        }
    }
}

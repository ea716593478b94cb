/*
 * Runs two reads on the command's inherited connection and transaction: one census query bounded
 * by a start and an end date, and one personnel search by a fixed category. The constructor only
 * stores the two dates. PerformOperation fills both lists, and the two getters return them
 * afterwards, so each getter gives null if it is read before the operation has run.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaCalcularConcentradoCensoCmd : AbstractCmd
    {
        private readonly DateTime _dFechaInicioConteos;
        private readonly DateTime _dFechaFinConteos;
        private List<Pca_CensoExtendedDto> _listaConteosConcentradoCenso;
        private List<PersonalExtendedDto> _listaPersonalNutricion;

        public PlacaCalcularConcentradoCensoCmd(DateTime fechaInicioConteos, DateTime fechaFinConteos)
        {
            _dFechaInicioConteos = fechaInicioConteos;
            _dFechaFinConteos = fechaFinConteos;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaCalcularConcentradoCensoCmd";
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
            // The argument text is the two dates, each turned to text by Convert.ToString and
            // joined with no separator between them.
            return Convert.ToString(_dFechaInicioConteos) + Convert.ToString(_dFechaFinConteos);
        }

        protected override bool PerformOperation()
        {
            var pca_censoDao = new Pca_CensoDao(sqlConnection, sqlTransaction);
            var personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            _listaConteosConcentradoCenso = pca_censoDao.CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO(_dFechaInicioConteos, _dFechaFinConteos);
            // Category 10 is fixed here and does not depend on the dates, so every run makes the
            // same personnel search whatever range is given.
            _listaPersonalNutricion = personalDao.SEARCH_PERSONAL_BY_CAT(10);
            return true;
        }

        public List<Pca_CensoExtendedDto> GetResultConteosConcentradoCenso()
        {
            return _listaConteosConcentradoCenso;
        }
        public List<PersonalExtendedDto> GetResultPersonalNutricion()
        {
            return _listaPersonalNutricion;
        }
    }
}

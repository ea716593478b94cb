/*
 * Reads the valid feeding schedules through READ_HORARIOS_ALIMENTACION_VALIDOS, with no
 * parameters, and keeps the list for GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.ConcentradoDeRacionesManual
{
    public class PlacaObtenerHorariosAlimentacionValidosCmd : AbstractCmd
    {
        private List<Pca_HorarioAlimentacionDto> _listaHorariosAlimentacionValidos;

        public PlacaObtenerHorariosAlimentacionValidosCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerHorariosAlimentacionValidosCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => string.Empty;

        protected override bool PerformOperation()
        {
            var pca_HorarioAlimentacionDao = new Pca_HorarioAlimentacionDao(sqlConnection, sqlTransaction);
            _listaHorariosAlimentacionValidos = pca_HorarioAlimentacionDao.READ_HORARIOS_ALIMENTACION_VALIDOS();

            // Unlike the catalogue commands next to it, this command reports success even when the
            // list is empty, so callers must check the count themselves.
            return true;
        }

        public List<Pca_HorarioAlimentacionDto> GetResult() => _listaHorariosAlimentacionValidos;
    }
}

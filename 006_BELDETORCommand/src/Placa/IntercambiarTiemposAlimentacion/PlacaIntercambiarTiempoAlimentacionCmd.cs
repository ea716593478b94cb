/*
 * Exchanges a feeding time for one developed minuta by passing its key, a feeding schedule key and
 * a consecutive number straight to a single DAO call. It is the only command of the exchange group
 * shown here that declares itself transactional, and it returns no data, only whether the call
 * completed.
 */
using System;
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    public class PlacaIntercambiarTiempoAlimentacionCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        private readonly int _iCveHorarioAlimentacion;
        private readonly int _iConsecutivo;
        
        public PlacaIntercambiarTiempoAlimentacionCmd(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion, int iConsecutivo)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;
            _iCveHorarioAlimentacion = iCveHorarioAlimentacion;
            _iConsecutivo = iConsecutivo;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaIntercambiarTiempoAlimentacionCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            // Values are separated by single spaces, so keys 5, 2 and 1 give "5 2 1".
            return Convert.ToString(_iCveMinutaDesarrollada) + " " + Convert.ToString(_iCveHorarioAlimentacion) + " " + Convert.ToString(_iConsecutivo);
        }

        protected override bool PerformOperation()
        {
            var intercambioTiempoAlimentacionDao = new Pca_IntercambioTiempoAlimentacionDao(sqlConnection, sqlTransaction);
            intercambioTiempoAlimentacionDao.INTERCAMBIAR_TA(_iCveMinutaDesarrollada, _iCveHorarioAlimentacion, _iConsecutivo);
            // True is returned whenever INTERCAMBIAR_TA does not throw.
            return true;
        }
    }
}

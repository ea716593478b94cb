/*
 * Writes a new exchange status onto one developed minuta, then reloads the full list of developed
 * minutas with the same DAO read that PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd uses,
 * so the caller gets the refreshed list in one call. PerformOperation must run before GetResult,
 * which returns null until then.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    public class PlacaActualizarMinutaSinIntercambioCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        private readonly int _iEstatusIntercambio;
        private List<Pca_MinutaDesarrolladaDto> _listaMinutasDesarrolladas;

        public PlacaActualizarMinutaSinIntercambioCmd(int iCveMinutaDesarrollada, int iEstatusIntercambio)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;
            _iEstatusIntercambio = iEstatusIntercambio;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaActualizarMinutaSinIntercambioCmd";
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
            return _iCveMinutaDesarrollada.ToString() + _iEstatusIntercambio.ToString();
        }

        protected override bool PerformOperation()
        {
            var minutaDesarrolladaDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            // The update runs before the read so that the list stored below already includes the
            // new status.
            minutaDesarrolladaDao.UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA(_iCveMinutaDesarrollada, _iEstatusIntercambio);
            _listaMinutasDesarrolladas = minutaDesarrolladaDao.READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA();
            // True is returned whenever both DAO calls finish without throwing; an empty list
            // still counts as success.
            return true;
        }

        public List<Pca_MinutaDesarrolladaDto> GetResult()
        {
            return _listaMinutasDesarrolladas;
        }
    }
}

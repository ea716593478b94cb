using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    /// <summary>
    /// Fetches, for one meal-time schedule, the menus served in the immediately previous plan,
    /// split into two lists: those in sequence and those not in sequence.
    /// </summary>
    public class PlacaObtenerMenusServidosPlaneacionAnteriorCmd : AbstractCmd
    {
        private readonly int _iCveHorarioAlimentacion;
        private List<Pca_MenuDto> _listaMenusServidosPlaneacionInmediataAnteriorSecuecia;
        private List<Pca_MenuDto> _listaMenusServidosPlaneacionInmediataAnteriorNoSecuecia;

        public PlacaObtenerMenusServidosPlaneacionAnteriorCmd(int iCveHorarioAlimentacion)
        {
            _iCveHorarioAlimentacion = iCveHorarioAlimentacion;
            // Marks the command as encrypted for the base class; every command here sets it in its
            // constructor.
            bIsEncrypted = true;
        }

        /// <summary>
        /// Funcion para obtener el nombre de comando
        /// </summary>
        /// <returns>Contiene el nombre</returns>
        protected override string GetName()
        {
            return "PlacaObtenerMenusServidosPlaneacionAnteriorCmd";
        }

        /// <summary>
        /// Especifica si son las operaciones realizadas son tansaccionables
        /// </summary>
        /// <returns>Falso</returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Funcion para realizar validaciones
        /// </summary>
        /// <returns>Falso sino pasa las validaciones</returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Funcion para obtener los argumentos del comando
        /// </summary>
        /// <returns>Parametros de entrada</returns>
        protected override string GetArgumentString()
        {
            return string.Empty;
        }

        /// <summary>
        /// Funcion que realiza todas las operaciones del Cmd
        /// </summary>
        /// <returns>TRUE sino hay error</returns>
        protected override bool PerformOperation()
        {
            var oPca_MenuDao = new Pca_MenuDao(sqlConnection, sqlTransaction);
            // Both queries run on the same connection and transaction, non-transactionally; the
            // two lists are independent reads, so their order does not matter.
            _listaMenusServidosPlaneacionInmediataAnteriorSecuecia = oPca_MenuDao.SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_SECUENCIA(_iCveHorarioAlimentacion);
            _listaMenusServidosPlaneacionInmediataAnteriorNoSecuecia = oPca_MenuDao.SEARCH_MENUS_SERVIDOS_PLANEACION_INMEDIATA_ANTERIOR_NO_SECUENCIA(_iCveHorarioAlimentacion);
            return true;
        }

        /// <summary>
        /// Returns null until PerformOperation has run; callers must execute the command first.
        /// </summary>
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

using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
{
    /// <summary>
    /// Loads, for one diet type, the meal schedules, the menus and the current plan's meal-time
    /// swaps, so a caller can build the swap screen from one execution.
    /// </summary>
    public class PlacaObtenerHorariosMenusIntercambiosRegimenCmd : AbstractCmd
    {
        private readonly short _iCveCatRegimenAlimenticio; 
        private List<Pca_HorarioAlimentacionDto> _listaHorariosAlimentacion;
        private List<Pca_MenuDto> _listaMenus;
        private List<Pca_IntercambioTiempoAlimentacionDto> _listaIntercambiosTiemAlim;

        public PlacaObtenerHorariosMenusIntercambiosRegimenCmd(short iCveCatRegimenAlimenticio)
        {
            _iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;
            bIsEncrypted = true;
        }

        /// <summary>
        /// Funcion para obtener el nombre de comando
        /// </summary>
        /// <returns>Contiene el nombre</returns>
        protected override string GetName()
        {
            // This name drops the "Placa" prefix that the class name carries, so it does not match
            // the class name, unlike the other commands here.
            return "ObtenerHorariosMenusIntercambiosRegimenCmd";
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
            // The diet-type key is the only input, so it is the whole argument string.
            return _iCveCatRegimenAlimenticio.ToString();
        }

        /// <summary>
        /// Funcion que realiza todas las operaciones del Cmd, en este caso obtiene todos los
        /// horarios y tipos de tiempo de acuerdo al tipo de regimen
        /// </summary>
        /// <returns>TRUE sino hay error</returns>
        protected override bool PerformOperation()
        {
            var oPca_HorarioAlimentacionDao  = new Pca_HorarioAlimentacionDao(sqlConnection, sqlTransaction);
            var oPca_MenuDao = new Pca_MenuDao(sqlConnection, sqlTransaction);
            var oPca_IntercambioTADao = new Pca_IntercambioTiempoAlimentacionDao(sqlConnection, sqlTransaction);
            // All three lists are filtered by the same diet-type key and read separately; nothing
            // here checks that they agree with each other.
            _listaHorariosAlimentacion = oPca_HorarioAlimentacionDao.READ_HORARIOS_INTERCAMBIO_TIEMPOS_ALIMENTACION(_iCveCatRegimenAlimenticio);
            _listaMenus = oPca_MenuDao.SEARCH_MENUS_INTERCAMBIO_TA(_iCveCatRegimenAlimenticio);
            _listaIntercambiosTiemAlim = oPca_IntercambioTADao.SEARCH_INTERCAMBIOS_TA_PLAN_ACTUAL(_iCveCatRegimenAlimenticio);
            return true;
        }

        /// <summary>
        /// Each getter returns null if PerformOperation has not run.
        /// </summary>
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

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    /// <summary>
    /// Totals ration counts over a date range from the attendance census, and also loads the
    /// nutrition staff for the same result.
    /// </summary>
    public class PlacaCalcularConcentradoCensoCmd : AbstractCmd
    {
        private readonly DateTime _dFechaInicioConteos;
        private readonly DateTime _dFechaFinConteos;
        private List<Pca_CensoExtendedDto> _listaConteosConcentradoCenso;
        private List<PersonalExtendedDto> _listaPersonalNutricion;
        
        
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="fechaFinConteos"></param>
        /// <param name="fechaInicioConteos"></param>
        public PlacaCalcularConcentradoCensoCmd(DateTime fechaInicioConteos, DateTime fechaFinConteos)
        {
            _dFechaInicioConteos = fechaInicioConteos;
            _dFechaFinConteos = fechaFinConteos;
            bIsEncrypted = true;
        }

        /// <summary>
        /// Funcion para obtener el nombre de comando
        /// </summary>
        /// <returns>Contiene el nombre</returns>
        protected override string GetName()
        {
            return "PlacaCalcularConcentradoCensoCmd";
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
            // The two dates are concatenated with no separator, formatted by the current culture,
            // so the string is only meant to be read, not parsed back.
            return Convert.ToString(_dFechaInicioConteos) + Convert.ToString(_dFechaFinConteos);
        }

        /// <summary>
        /// Funcion que realiza todas las operaciones del Cmd
        /// </summary>
        /// <returns>TRUE sino hay error</returns>
        protected override bool PerformOperation()
        {
            var oPca_CensoDao = new Pca_CensoDao(sqlConnection, sqlTransaction);
            var oPersonalDao = new PersonalDao(sqlConnection, sqlTransaction);

            
            // The date range is passed through unchecked; a start after the end is handled however
            // the data layer handles it.
            _listaConteosConcentradoCenso =
                oPca_CensoDao.CALCULATE_CONTEOS_CONCENTRADO_RACIONES_CENSO(_dFechaInicioConteos, _dFechaFinConteos);

            // The staff list does not depend on the date range, so it comes back the same for any
            // dates.
            _listaPersonalNutricion = oPersonalDao.SEARCH_PERSONAL_BY_CAT(10); //10 es el clave del catálogo de CATEGORIA PERSONAL donde es igual a NUTRICIÓN
            
            return true;
        }

        
        /// <summary>
        /// Both getters return null until PerformOperation has run.
        /// </summary>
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

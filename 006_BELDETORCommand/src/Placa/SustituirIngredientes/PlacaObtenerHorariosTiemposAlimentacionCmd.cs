/*
 * Reads the Pca_HorarioAlimentacionDto rows for a given minuta key and regime key through
 * Pca_HorarioAlimentacionDao.READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES and keeps them
 * for GetResult.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.SustituirIngredientes
{
    public class PlacaObtenerHorariosTiemposAlimentacionCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        private readonly int _iCveCatRegimenAlimenticio; 
        /// <summary>
        /// Filled by PerformOperation and handed back by reference, so every caller of GetResult
        /// shares the same list instance.
        /// </summary>
        private List<Pca_HorarioAlimentacionDto> _horariosAlimentacion;

        public PlacaObtenerHorariosTiemposAlimentacionCmd(int iCveMinutaDesarrollada, int iCveCatRegimenAlimenticio)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;

            _iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerHorariosTiemposAlimentacionCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Convert.ToString on an int gives its decimal digits, so minuta 12 and regime 3 give
        /// "12|3".
        /// </summary>
        protected override string GetArgumentString()
        {
            return Convert.ToString(_iCveMinutaDesarrollada) + "|" +
                Convert.ToString(_iCveCatRegimenAlimenticio);
        }

        /// <summary>
        /// Success requires at least one schedule; the list, even when empty, replaces the null
        /// field.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_HorarioAlimentacionDao horariosAlimentacionDao= new Pca_HorarioAlimentacionDao(sqlConnection, sqlTransaction);
            _horariosAlimentacion = horariosAlimentacionDao.READ_HORARIOS_ALIMENTACION_SUSTITUCION_INGREDIENTES(_iCveMinutaDesarrollada, _iCveCatRegimenAlimenticio);
            return _horariosAlimentacion.Count > 0;
        }

        /// <summary>
        /// Null before PerformOperation runs.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> GetResult()
        {
            return _horariosAlimentacion;
        }
    }
}

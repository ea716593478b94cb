/*
 * Applies an ingredient substitution by sending eight integer keys (substitution type, initial and
 * final minuta, regime, schedule, platillo, ingredient and substitute) to
 * Pca_MinutaDesarrollada_DetalleDao.UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION. It
 * runs as a transactional command and keeps the DAO's bool both as the PerformOperation result and
 * for GetResult.
 */
using System;
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.SustituirIngredientes
{
    public class PlacaSustituirIngredientesCmd : AbstractCmd
    {
        /// <summary>
        /// Forwarded unchanged to the DAO; this command gives its values no meaning of its own.
        /// </summary>
        private readonly int _tipoSustitucion;
        private readonly int _iCveMinutaDesarrolladaInicial;
        private readonly int _iCveMinutaDesarrolladaFinal;
        private readonly int _iCveCatRegimenAlimenticio;
        private readonly int _iCveHorarioAlimentacion;
        private readonly int _iCveCatPlatillo;
        private readonly int _iCveIngrediente;
        private readonly int _iCveCatIngredienteSustitucion;
        /// <summary>
        /// Not readonly because PerformOperation writes it; false by default, so GetResult reports
        /// false if the operation never ran.
        /// </summary>
        private bool _estatusActualizacion;

        public PlacaSustituirIngredientesCmd(int tipoSustitucion, int iCveMinutaDesarrolladaInicial, int iCveMinutaDesarrolladaFinal, int iCveCatRegimenAlimenticio, int iCveHorarioAlimentacion, int iCveCatPlatillo, int iCveIngrediente, int iCveCatIngredienteSustitucion)
        {
            _tipoSustitucion = tipoSustitucion;
            _iCveMinutaDesarrolladaInicial = iCveMinutaDesarrolladaInicial;
            _iCveMinutaDesarrolladaFinal = iCveMinutaDesarrolladaFinal;
            _iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;
            _iCveHorarioAlimentacion = iCveHorarioAlimentacion;
            _iCveCatPlatillo = iCveCatPlatillo;
            _iCveIngrediente = iCveIngrediente;
            _iCveCatIngredienteSustitucion = iCveCatIngredienteSustitucion;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaSustituirIngredientesCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Every input is accepted here, so zero or unknown keys reach the DAO unchanged.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Emits the eight keys in constructor order, e.g. type 1, minutas 10 and 12, regime 3,
        /// schedule 2, platillo 15, ingredient 40 and substitute 41 give "1|10|12|3|2|15|40|41".
        /// </summary>
        protected override string GetArgumentString()
        {
            return Convert.ToString(_tipoSustitucion) + "|" +
                Convert.ToString(_iCveMinutaDesarrolladaInicial) + "|" +
                Convert.ToString(_iCveMinutaDesarrolladaFinal) + "|" +
                Convert.ToString(_iCveCatRegimenAlimenticio) + "|" +
                Convert.ToString(_iCveHorarioAlimentacion) + "|" +
                Convert.ToString(_iCveCatPlatillo) + "|" +
                Convert.ToString(_iCveIngrediente) + "|" +
                Convert.ToString(_iCveCatIngredienteSustitucion);
        }

        /// <summary>
        /// The DAO's bool is both stored and returned, so a false from the update marks the command
        /// as failed.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_MinutaDesarrollada_DetalleDao minutaDesarrolladaDetalleDao = new Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction);
            _estatusActualizacion = minutaDesarrolladaDetalleDao.UPDATE_MINUTA_DESARROLLADA_DETELLE_INGREDIENTE_SUSTITUCION(_tipoSustitucion, _iCveMinutaDesarrolladaInicial, _iCveMinutaDesarrolladaFinal, _iCveCatRegimenAlimenticio, _iCveHorarioAlimentacion, _iCveCatPlatillo, _iCveIngrediente, _iCveCatIngredienteSustitucion);
            return _estatusActualizacion;
        }

        public bool GetResult()
        {
            return _estatusActualizacion;
        }
    }
}

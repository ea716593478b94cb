/*
 * Records fruit assignments for one developed minuta. It first updates the minuta's status through
 * Pca_MinutaDesarrolladaDao, then writes one control row per tuple through
 * Pca_ControlFrutasMinutaDesarrolladaDao. Both DAOs are built on the same sqlConnection and
 * sqlTransaction, and the command reports itself as transactional.
 */
using BELDETOR.Dao;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.AsignarFrutasAguaPlatillo
{
    public class PlacaAsignarFrutasAguaPlatilloCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        /// <summary>
        /// The three integers of each tuple are passed as Item1, Item2, Item3, in that order, after
        /// the minuta key. A null list throws in the foreach once PerformOperation runs.
        /// </summary>
        private readonly List<Tuple<int, int, int>> _asignacionesFrutas;

        public PlacaAsignarFrutasAguaPlatilloCmd(int iCveMinutaDesarrollada, List<Tuple<int, int, int>> asignacionesFrutas)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;
            _asignacionesFrutas = asignacionesFrutas;

            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaAsignarFrutasAguaPlatilloCmd";

        protected override bool IsTransactional() => true;


        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => _asignacionesFrutas.ToString();

        protected override bool PerformOperation()
        {
            var pca_MinutaDesarrolladaDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            var pca_ControlFrutasMinutaDesarrolladaDao = new Pca_ControlFrutasMinutaDesarrolladaDao(sqlConnection, sqlTransaction);

            // The status update runs before the inserts, so it happens even when the list is empty
            // and nothing is inserted.
            pca_MinutaDesarrolladaDao.UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS(_iCveMinutaDesarrollada);

            foreach (var asignacionFruta in _asignacionesFrutas)
            {
                pca_ControlFrutasMinutaDesarrolladaDao.INSERT_CONTROL_FRUTAS_MINUTA_DESARROLLADA(_iCveMinutaDesarrollada,asignacionFruta.Item1, asignacionFruta.Item2, asignacionFruta.Item3);
            }

            // Returns true whenever no DAO call threw; the inserts report nothing back here.
            return true;
        }
    }
}

/*
 * Computes the date that falls a given number of working days after a start date, by delegating to
 * ExamenMedicoDao.ObtenerFechaDespuesDeNDiasHabiles. The inputs are fixed at construction and the
 * answer is cached in _fechaResult. PerformOperation always returns true, so success only means
 * the DAO call did not throw.
 */
using BELDETOR.Dao.Inscripcion;
using System;

namespace BELDETOR.Command.Sistema
{
    public class SisObtenerFechaDespuesDeNDiasHabilesCmd : AbstractCmd
    {
        public SisObtenerFechaDespuesDeNDiasHabilesCmd(DateTime fechaInicial, int diasHabilesAgregar)
        {
            _fechaInicial = fechaInicial;
            _diasHabilesAgregar = diasHabilesAgregar;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SisObtenerFechaDespuesDeNDiasHabilesCmd";
        }

        protected override string GetArgumentString()
        {
            // No argument string is produced for this command; the base class receives null.
            return null;
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
            // Both inputs are passed through unchanged; the DAO alone decides which days count as
            // working days.
            _fechaResult = examenMedicoDao.ObtenerFechaDespuesDeNDiasHabiles(_fechaInicial, _diasHabilesAgregar);

            return true;
        }

        /// <summary>
        /// Before PerformOperation runs, this returns default(DateTime), which is
        /// DateTime.MinValue.
        /// </summary>
        public DateTime GetResult()
        {
            return _fechaResult;
        }

        #region ATRIBUTOS
        private DateTime _fechaInicial;
        private int _diasHabilesAgregar;
        private DateTime _fechaResult;
        #endregion
    }
}

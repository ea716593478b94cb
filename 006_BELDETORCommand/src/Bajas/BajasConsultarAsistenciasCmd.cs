/*
 * Counts the incomplete attendance records that AsistenciaDao.GET_ASIST_INCOMPLETA_CURP_BAJA finds
 * for the given AsistenciaExtendedDto, without a transaction, and exposes that count through
 * GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.Bajas
{
    public class BajasConsultarAsistenciasCmd : AbstractCmd
    {
        #region Private
        /// <summary>
        /// The default instance is replaced by the constructor argument, so it is only what the
        /// field holds before construction finishes.
        /// </summary>
        private AsistenciaExtendedDto dtoAsistencia = new AsistenciaExtendedDto();
        /// <summary>
        /// Stays 0 until PerformOperation has run, so reading GetResult early is indistinguishable
        /// from a real count of zero.
        /// </summary>
        int countAsistIncomp = 0;
        #endregion

        #region Public
        public BajasConsultarAsistenciasCmd(AsistenciaExtendedDto dto)
        {
            dtoAsistencia = dto;
        }
        protected override string GetName()
        {
            return "BajasConsultarAsistenciasCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoAsistencia.ToString();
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
            bool x = false;

            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);
            countAsistIncomp = asistenciaDao.GET_ASIST_INCOMPLETA_CURP_BAJA(dtoAsistencia);
            // Success does not depend on the count; zero is a valid answer.
            x = true;
            return x;
        }
        public int GetResult()
        {
            return countAsistIncomp;
        }

        #endregion
    }
}

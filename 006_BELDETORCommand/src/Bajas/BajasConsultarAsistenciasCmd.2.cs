/*
 * Sends the AsistenciaExtendedDto given to the constructor to
 * AsistenciaDao.GET_ASIST_INCOMPLETA_CURP_BAJA and exposes the returned count through GetResult.
 * The operation reports success whenever the DAO call returns, whatever the count, so callers must
 * read GetResult to learn the outcome.
 */
using BELDETOR.Common.Security.Cryptography;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;


namespace BELDETOR.Command.Bajas
{
    public class BajasConsultarAsistenciasCmd : AbstractCmd
    {
        /// <summary>
        /// The constructor replaces this empty DTO with its argument, so the DAO always receives
        /// the caller's DTO.
        /// </summary>
        AsistenciaExtendedDto dtoAsistencia = new AsistenciaExtendedDto() ;
        /// <summary>
        /// Stays 0 until PerformOperation runs, so a 0 read before then does not come from the
        /// query.
        /// </summary>
        int countAsistIncomp = 0;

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
            bool result = false;

            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            countAsistIncomp = asistenciaDao.GET_ASIST_INCOMPLETA_CURP_BAJA(dtoAsistencia);
            result = true;

            return result;
        }

        public int GetResult()
        {
            return countAsistIncomp;
        }

    }
}

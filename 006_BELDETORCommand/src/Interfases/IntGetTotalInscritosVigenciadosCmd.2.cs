/*
 * Reads two totals of enrolled children with valid rights for the closure period given as a
 * PRE_VigenciaDerechoCierreDtoExtendedDto. PerformOperation sends that same DTO to
 * GET_TOTAL_INSCRITOS_VIGENCIADOS and GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS of
 * TotalInscritosVigenciasDao, keeping each result in its own field. The two getters return those
 * results, and both are null before PerformOperation runs. No transaction is requested, and every
 * input passes validation.
 */
using BELDETOR.Framework.Exceptions;

using BELDETOR.Dao;
using System.Data.SqlClient;
using BELDETOR.Dto.Administracion;
using BELDETOR.Dao.Administracion;
using BELDETOR.Dto.Administracion.Consultas;
using BELDETOR.Dao.Administracion.Consultas;

using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Interfases;
using BELDETOR.Dao.Interfases;

namespace BELDETOR.Command.Interfases
{
    public class IntGetTotalInscritosVigenciadosCmd : AbstractCmd
    {
        private Dto.Interfases.PRE_VigenciaDerechoCierreDtoExtendedDto dtoVigenciasCierre;
        private Dto.Interfases.TotalInscritosVigenciadosDto dtoInscritosVigenciados;
        private Dto.Interfases.TotalInscritosVigenciadosDto dtoInscritosVigenciadosSalas;

        public IntGetTotalInscritosVigenciadosCmd(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
        {
            dtoVigenciasCierre = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "IntGetTotalInscritosVigenciadosCmd";
        }

        protected override string GetArgumentString()
        {
            return this.dtoVigenciasCierre.ToString();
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
            bool bResultado = true;

            TotalInscritosVigenciasDao iTotalInscritosVigenciasDao = new TotalInscritosVigenciasDao(this.sqlConnection, this.sqlTransaction);

            // The two queries run one after the other with the same, unchanged filter DTO; the
            // second result goes into the Salas field.
            this.dtoInscritosVigenciados = iTotalInscritosVigenciasDao.GET_TOTAL_INSCRITOS_VIGENCIADOS(this.dtoVigenciasCierre);
            this.dtoInscritosVigenciadosSalas = iTotalInscritosVigenciasDao.GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS(this.dtoVigenciasCierre);

            return bResultado;
        }

        public Dto.Interfases.TotalInscritosVigenciadosDto GetResultInscritosVigenciados()
        {
            return this.dtoInscritosVigenciados;
        }

        /// <summary>
        /// Returns the result of the Salas query, kept apart from the overall total.
        /// </summary>
        public Dto.Interfases.TotalInscritosVigenciadosDto GetResultInscritosVigenciadosSalas()
        {
            return this.dtoInscritosVigenciadosSalas;
        }
    }
}

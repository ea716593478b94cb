/*
 * Encrypted command that loads the directora questionnaire through
 * EncBajaCatCategoriaPreguntaDao.GET_CUESTIONARIO_DIRECTORA and exposes it through GetResult. It
 * takes no input, so GetArgumentString returns null, and it reports itself as transactional.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.EncBajas;
using BELDETOR.Dto.EncBajas;
using System.Collections.Generic;



namespace BELDETOR.Command.EncBajas
{
    public class EncBajasObtenerCuestionarioDirectoraCmd : AbstractCmd
    {
        List<EncBajaCatCategoriaPreguntaDto> listResult;

        public EncBajasObtenerCuestionarioDirectoraCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EncBajasObtenerCuestionarioDirectoraCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return null;
        }

        protected override bool PerformOperation()
        {
            EncBajaCatCategoriaPreguntaDao daoEncBajaCategoriaPreguntaDao = new EncBajaCatCategoriaPreguntaDao(sqlConnection, sqlTransaction);
            
            listResult = daoEncBajaCategoriaPreguntaDao.GET_CUESTIONARIO_DIRECTORA();
            // Success does not depend on what the DAO returns. Callers must inspect GetResult to
            // see whether a questionnaire came back.
            return true;
        }

        public List<EncBajaCatCategoriaPreguntaDto> GetResult()
        {
            return listResult;
        }
    }
}

/*
 * Loads the list of RCG_TablaEnviaDto rows from RCG_TablaEnviarDao.SEARCH_TABLA_ENVIAR and exposes
 * it through GetResult. The search runs with a freshly built DTO, not the one passed to the
 * constructor. The command reports success only when at least one row comes back.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaTablaEnviarCmd : AbstractCmd
    {
        /// <summary>
        /// Set by PerformOperation; null until the command has run.
        /// </summary>
        private List<RCG_TablaEnviaDto> listRCG_TablaEnviaDto;
        private RCG_TablaEnviaDto dtoEnviar;

        public RecuperaGuarderiaTablaEnviarCmd(RCG_TablaEnviaDto dto)
        {
            dtoEnviar = dto;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaTablaEnviarCmd";
        }

        protected override string GetArgumentString()
        {
            return listRCG_TablaEnviaDto.ToString();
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
            bool Result = false;
            RCG_TablaEnviarDao recuperacionGuarderiaObtenerTablaEnviarDao;
            // A new DTO with default values serves as the search filter, so the constructor's
            // dtoEnviar has no effect on which rows are returned.
            RCG_TablaEnviaDto recuperacionGuarderiaObtenerTablaEnviarDto = new RCG_TablaEnviaDto();

            recuperacionGuarderiaObtenerTablaEnviarDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            
            listRCG_TablaEnviaDto = recuperacionGuarderiaObtenerTablaEnviarDao.SEARCH_TABLA_ENVIAR(recuperacionGuarderiaObtenerTablaEnviarDto);


            // Count is read without a null check, so the DAO must return an empty list rather than
            // null when nothing matches. An empty list gives false.
            if (listRCG_TablaEnviaDto.Count > 0)
                Result = true;
            else
                Result = false;

            return Result;
        }

        /// <summary>
        /// Returns the same list instance the command built; null if PerformOperation has not run.
        /// </summary>
        public List<RCG_TablaEnviaDto> GetResult()
        {
            return listRCG_TablaEnviaDto;
        }

    }
    
}

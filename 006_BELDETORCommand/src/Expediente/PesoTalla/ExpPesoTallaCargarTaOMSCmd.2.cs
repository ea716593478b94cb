/*
 * Read-only command that loads CatTallaOmsDto reference rows for a gender through
 * ExpPesoTallaTablaOmsTaDao.READ_TABLA_CAT_TALLA_OMS and returns them from GetResult. Its
 * constructor does not set bIsEncrypted.
 */
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto.Expediente.PesoTalla;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente.PesoTalla
{
    public class ExpPesoTallaCargarTaOMSCmd :AbstractCmd
    {
        string _genero;
        /// <summary>
        /// Starts as an empty list, so GetResult is not null before the command runs.
        /// </summary>
        List<CatTallaOmsDto> listaCatTallaOMS = new List<CatTallaOmsDto>();

        public ExpPesoTallaCargarTaOMSCmd(string genero)
        {
            this._genero = genero;
        }

        protected override string GetName()
        {
            return "ExpPesoTallaCargarTaOMSH0Cmd";
        }

        protected override string GetArgumentString()
        {
            return _genero;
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
            bool resultado = true;
            ExpPesoTallaTablaOmsTaDao expPesoTallaTablaOmsTaDao = new ExpPesoTallaTablaOmsTaDao(sqlConnection, sqlTransaction);
            listaCatTallaOMS = expPesoTallaTablaOmsTaDao.READ_TABLA_CAT_TALLA_OMS(_genero);
            // Success is reported no matter how many rows come back.
            return resultado;
        }

        public List<CatTallaOmsDto> GetResult()
        {
            return listaCatTallaOMS;
        }
    }
}

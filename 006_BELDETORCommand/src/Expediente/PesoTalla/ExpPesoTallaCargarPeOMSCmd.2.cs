/*
 * Read-only command that loads CatPesoOmsDto reference rows for a gender and measurement type
 * through ExpPesoTallaTablaOmsPeDao.READ_TABLA_PESO and returns them from GetResult. Its
 * constructor does not set bIsEncrypted.
 */
using BELDETOR.Dao.PesoTalla;
using BELDETOR.Dto.Expediente.PesoTalla;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente.PesoTalla
{ 
    public class ExpPesoTallaCargarPeOMSCmd : AbstractCmd
    {
        string _genero;
        string _tipoMedicion;
        List<CatPesoOmsDto> listaCatPesoOms = new List<CatPesoOmsDto>();

        public ExpPesoTallaCargarPeOMSCmd(string genero, string tipoMedicion) {
            this._genero = genero;
            this._tipoMedicion = tipoMedicion;
        }

        protected override string GetName()
        {
            return "ExpPesoTallaCargarPeOMSCmd";
        }

        protected override string GetArgumentString()
        {
            // The arguments render as gender and measurement type joined by a pipe; for example,
            // "a" and "b" give "a|b".
            return _genero + "|" + _tipoMedicion;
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
            ExpPesoTallaTablaOmsPeDao expPesoTallaTablaOmsPeDao = new ExpPesoTallaTablaOmsPeDao(sqlConnection, sqlTransaction);
            listaCatPesoOms = expPesoTallaTablaOmsPeDao.READ_TABLA_PESO(_genero,_tipoMedicion);
            // This always returns true, so an empty table is visible only in GetResult, whose list
            // starts out empty rather than null.
            return resultado;
        }

        public List<CatPesoOmsDto> GetResult()
        {
            return listaCatPesoOms;
        }
    }
}

/*
 * Fetches the room availability list used for authorization through
 * SalaDao.SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS, with no input, and exposes it through
 * GetResultListaSalaDisponibilidadLugares. Before PerformOperation runs, the getter returns the
 * initial empty list.
 */
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobAutorizaDisponibilidadLugaresCmd : AbstractCmd
    {
        List<SalaExtendedDto> listaSalaDisponibilidadLugares = new List<SalaExtendedDto>();

        public CtrlPobAutorizaDisponibilidadLugaresCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobAutorizaDisponibilidadLugaresCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool flag = true;

            return flag;
        }

        /// <summary>
        /// flag is never set to true, so this returns false even after the search has filled the
        /// list. Callers should read the list rather than rely on the return value.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = false;

            SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
            
            listaSalaDisponibilidadLugares = salaDao.SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS();

            return flag;
        }

        public List<SalaExtendedDto> GetResultListaSalaDisponibilidadLugares()
        {
            return this.listaSalaDisponibilidadLugares;
        }
    }
}

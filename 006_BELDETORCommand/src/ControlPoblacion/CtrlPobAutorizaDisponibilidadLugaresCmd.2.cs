/*
 * Loads the rooms' place-availability data for authorization through a single SalaDao search. It
 * needs no input, so the argument string is empty and validation accepts unconditionally. Callers
 * read the list from GetResultListaSalaDisponibilidadLugares after execution.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Command;

namespace BELDETOR.Command.ControlPoblacion {
    public class CtrlPobAutorizaDisponibilidadLugaresCmd : AbstractCmd {

        /// <summary>
        /// Starts as an empty list, so the getter returns a list even before PerformOperation runs.
        /// The DAO's result then replaces it.
        /// </summary>
        private List<SalaExtendedDto> listaSalaDisponibilidadLugares = new List<SalaExtendedDto>();


        public CtrlPobAutorizaDisponibilidadLugaresCmd() {
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "CtrlPobAutorizaDisponibilidadLugaresCmd";
        }

        protected override string GetArgumentString() {
            return "";
        }

        protected override Boolean IsTransactional() {
            return false;
        }

        protected override Boolean IsValidInput() {
            Boolean bReturn = true;

            return bReturn;
        }

        protected override Boolean PerformOperation() {
            Boolean bReturn = false;

            SalaDao salaDao = new SalaDao(ref sqlConnection, ref sqlTransaction);

            listaSalaDisponibilidadLugares = salaDao.SEARCH_AUTORIZA_DISPONIBILIDAD_LUGARES_SALAS();

            return bReturn;
        }


        public List<SalaExtendedDto> GetResultListaSalaDisponibilidadLugares() {
            return listaSalaDisponibilidadLugares;
        }

    }
}

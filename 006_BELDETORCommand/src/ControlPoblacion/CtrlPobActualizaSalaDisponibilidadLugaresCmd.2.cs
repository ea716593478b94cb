/*
 * Saves place-availability figures for a batch of rooms, sending one update per room through
 * SalaDao. The command marks itself as transactional and encrypted. The constructor stores the
 * caller's list, and PerformOperation copies each entry into a new SalaDto before handing it to
 * the DAO. GetResult then reports whether the loop reached its end.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Command;

namespace BELDETOR.Command.ControlPoblacion {
    public class CtrlPobActualizaSalaDisponibilidadLugaresCmd : AbstractCmd {
    // recibe una lista de objetos tipo SalaDto

        private List<SalaDto> listaSalaDto;
        /// <summary>
        /// Backs GetResult. It is false until PerformOperation finishes the loop. An empty list
        /// still sets it to true, because the loop simply runs zero times.
        /// </summary>
        private Boolean actualizado;
        

        public CtrlPobActualizaSalaDisponibilidadLugaresCmd(List<SalaDto> listaSala) {
            this.listaSalaDto = listaSala;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "CtrlPobActualizaSalaDisponibilidadLugaresCmd";
        }

        protected override string GetArgumentString() {            
            return listaSalaDto.ToString();
        }

        protected override Boolean IsTransactional() {
            return true;
        }

        protected override Boolean IsValidInput() {
            Boolean bReturn = true;

            return bReturn;
        }

        protected override Boolean PerformOperation() {
            Boolean bReturn = false;

            SalaDao salaDao = new SalaDao(ref sqlConnection, ref sqlTransaction);

            SalaDto item;
            foreach (SalaDto salas in listaSalaDto) {
                // A fresh DTO per room means only the three keys and seven counts copied below
                // reach the update. Any other field on the caller's object is left at SalaDto's
                // defaults.
                item = new SalaDto();
                
                item.sCveNumeroSala = salas.sCveNumeroSala;
                item.sCveNumeroUnidad = salas.sCveNumeroUnidad;
                item.sCveDelegacion = salas.sCveDelegacion;
                item.iInscritos = salas.iInscritos ;
                item.iCambiosMas = salas.iCambiosMas ;
                item.iCambiosMenos = salas.iCambiosMenos ;
                item.iBecadosSEP = salas.iBecadosSEP ;
                item.iSolTramite = salas.iSolTramite ;
                item.iDispSugerida = salas.iDispSugerida;
                item.iDispAutorizada = salas.iDispAutorizada;
                
                // No value from the update is read here; the loop moves straight on to the next
                // room.
                salaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES(item);
            }

            bReturn = true;
            // This is reached only after every room has been passed to the DAO, so an exception
            // thrown inside the loop leaves the flag false.
            this.actualizado = true;

            return bReturn;
        }

        public Boolean GetResult() {
            return this.actualizado;
        }

    }
}

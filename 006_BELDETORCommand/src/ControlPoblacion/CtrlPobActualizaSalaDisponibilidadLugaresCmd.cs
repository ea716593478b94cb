/*
 * Writes the seat-availability figures for a list of rooms. For each room in the list it copies
 * ten fields into a fresh SalaDto and sends it to SalaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES,
 * inside the command's transaction. GetResult reports whether the loop completed.
 */
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;




namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobActualizaSalaDisponibilidadLugaresCmd : AbstractCmd
    {
        /// <summary>
        /// Rooms supplied by the caller. Each entry must carry the room, unit and delegation keys
        /// together with the counts to store.
        /// </summary>
        private List<SalaDto> listaSalaDto;

        /// <summary>
        /// Stays false until PerformOperation has run through the whole list. It is read back
        /// through GetResult.
        /// </summary>
        private bool actualizado;

        public CtrlPobActualizaSalaDisponibilidadLugaresCmd(List<SalaDto> listaSala)
        {
            listaSalaDto = listaSala;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobActualizaSalaDisponibilidadLugaresCmd";
        }

        protected override string GetArgumentString()
        {
            return listaSalaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool flag = true;

            return flag;
        }

        /// <summary>
        /// Returns true once every room has been sent. An empty list sends no updates and still
        /// returns true. A null list makes the foreach throw a NullReferenceException before any
        /// update.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = false;

            SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);

            SalaDto filtroSalaDto;

            foreach (var salaDto in listaSalaDto)
            {
                // A new filter DTO is built for each room, so only the ten copied fields reach the
                // DAO and nothing carries over between iterations.
                filtroSalaDto = new SalaDto();

                filtroSalaDto.sCveNumeroSala = salaDto.sCveNumeroSala;
                filtroSalaDto.sCveNumeroUnidad = salaDto.sCveNumeroUnidad;
                filtroSalaDto.sCveDelegacion = salaDto.sCveDelegacion;
                filtroSalaDto.iInscritos = salaDto.iInscritos;
                filtroSalaDto.iCambiosMas = salaDto.iCambiosMas;
                filtroSalaDto.iCambiosMenos = salaDto.iCambiosMenos;
                filtroSalaDto.iBecadosSEP = salaDto.iBecadosSEP;
                filtroSalaDto.iSolTramite = salaDto.iSolTramite;
                filtroSalaDto.iDispSugerida = salaDto.iDispSugerida;
                filtroSalaDto.iDispAutorizada = salaDto.iDispAutorizada;

                salaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES(filtroSalaDto);
            }

            flag = true;

            actualizado = true;

            return flag;
        }

        public bool GetResult()
        {
            return this.actualizado;
        }
    }
}

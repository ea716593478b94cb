/*
 * Transactional, encrypted command that records a directora's answers for one EncBaja schedule
 * entry. PerformOperation first marks the entry with the constructor's id as captured by the
 * directora, stamped with the current time. It then inserts every answer from the list, each tied
 * to that same id. GetResult reports true once both steps finish.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.EncBajas;
using BELDETOR.Dto.EncBajas;
using System;
using System.Collections.Generic;



namespace BELDETOR.Command.EncBajas
{
    public class EncBajaResponderEncuestaDirectoraCmd : AbstractCmd
    {
        int _idEncBajaProgramacion;
        List<EncBajaRespuestaDto> _listaEncBajaRespuesta;

        bool result;

        public EncBajaResponderEncuestaDirectoraCmd(int idEncBajaProgramacion, List<EncBajaRespuestaDto> listaEncBajaRespuesta)
        {
            this.bIsEncrypted = true;
            this._idEncBajaProgramacion = idEncBajaProgramacion;
            this._listaEncBajaRespuesta = listaEncBajaRespuesta;
        }

        protected override string GetName()
        {
            return "EncBajaResponderEncuestaDirectoraCmd";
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
            EncBajaProgramacionDao daoEncBajaProgramacion = new EncBajaProgramacionDao(sqlConnection, sqlTransaction);
            EncBajaRespuestaDao daoEncBajaRespuesta = new EncBajaRespuestaDao(sqlConnection, sqlTransaction);

            // Actualiza registro programacion
            EncBajaProgramacionDto objEncBajaProgramacion = new EncBajaProgramacionDto();
            objEncBajaProgramacion.Id = this._idEncBajaProgramacion;
            objEncBajaProgramacion.CapturadaDirectora = true;
            // DateTime.Now is the server's local time, not UTC.
            objEncBajaProgramacion.CapturaDirectora = DateTime.Now;
            daoEncBajaProgramacion.ACTUALIZAR_PROGRAMACION(objEncBajaProgramacion);

            // Inserta respuestas
            foreach (EncBajaRespuestaDto respuesta in _listaEncBajaRespuesta)
            {
                // Each answer's IdProgramacion is overwritten with the schedule id, so any value
                // the caller set is replaced, and the DTOs in the caller's list are changed in
                // place. An empty list updates the schedule and inserts nothing.
                respuesta.IdProgramacion = _idEncBajaProgramacion;
                daoEncBajaRespuesta.INSERTAR_RESPUESTA(respuesta);
            }
            // DAO results are not checked, so result is true whenever no exception escapes the
            // loop.
            result = true;
            return result;
        }

        public bool GetResult()
        {
            return result;
        }
    }
}

/*
 * Records a staff indicator together with a log entry, and asks for confirmation through the
 * MandaMensaje event on weekends. A successful indicator insert is followed by a new log OID and a
 * log insert. Each path ends by counting the person's indicators into iCount, which the getters
 * expose with the insert outcome.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.Personal
{
    public class PersonalRegistrarIndicadorCmd : AbstractCmd
    {
        /// <summary>
        /// The response is passed by reference so the subscriber can write the user's answer back
        /// into the command.
        /// </summary>
        public delegate void Mensaje(string mensaje, bool tipoMensaje, MsgBoxStyle opcion, ref int respuesta);
        public event Mensaje MandaMensaje;

        IndicadorPersonalDto indicadorPersonalDto;
        BitacoraDto bitacoraDto;
        bool bExito = false;
        string sOIDBitacora="";
        string sMensaje="";
        long iCount;

        public PersonalRegistrarIndicadorCmd(IndicadorPersonalDto dto, BitacoraDto bitacoraDto)
        {
            this.indicadorPersonalDto = dto;
            this.bitacoraDto = bitacoraDto;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// With no subscriber the response keeps its starting value; on weekends that is 0, so
        /// nothing is inserted.
        /// </summary>
        private void MuestraMensaje(string mensaje, bool tipoMensaje, MsgBoxStyle opcion, ref int respuesta) { if (MandaMensaje != null) MandaMensaje(mensaje, tipoMensaje, opcion, ref respuesta); }

        protected override string GetName()
        {
            return "PersonalRegistrarIndicadorCmd";
        }

        protected override string GetArgumentString()
        {
            return indicadorPersonalDto.ToString()+" "+bitacoraDto.ToString();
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
            // Never set to false, so true is returned even when a weekend insert is declined;
            // GetResultExito tells whether anything was written.
            bool banderaReturn=true;            
            // Saturday and Sunday need a confirmation; weekdays insert straight away.
            if (DateTime.Now.DayOfWeek == DayOfWeek.Saturday || DateTime.Now.DayOfWeek == DayOfWeek.Sunday)
            {
                int respuestaLongMsg = 0;
                MuestraMensaje("Intenta registrar una asistencia en fin de semana. ¿Desea continuar?. ", false, MsgBoxStyle.YesNo, ref respuestaLongMsg);
                // Only a handler that sets the response to 1 lets the weekend insert go ahead; any
                // other value skips both inserts.
                if (respuestaLongMsg == 1)
                {
                    if (InsertarIndicadorPersonal())
                    {
                        // Runs only after the indicator insert succeeded, and its own result is
                        // ignored.
                        InsertarBitacora();
                        banderaReturn = true;
                    }
                }                
            }
            else
            {
                if (InsertarIndicadorPersonal())
                {
                    InsertarBitacora();
                    banderaReturn = true;
                }
            }
            // Counts the indicators whether or not an insert happened, so GetResultAsistencias
            // gives the stored total after this run.
            ObtenerAsistencias();
            return banderaReturn;
        }

        private bool BuscarIndicadorPersonal()
        {
            Boolean pbExito = false;
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            iCount = indicadorPersonalDao.COUNT_INDICADOR_PERSONAL(indicadorPersonalDto);
            if (iCount == 0)
                pbExito = true;
            else
                pbExito = false;

            return pbExito;
        }

        private bool InsertarIndicadorPersonal()
        {
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            bExito = indicadorPersonalDao.INSERT_INDICADOR_PERSONAL(indicadorPersonalDto);
            return bExito;
        }

        private bool InsertarBitacora()
        {
            Boolean pbExito = false;
            BitacoraDao bitacoraDao = new BitacoraDao(sqlConnection, sqlTransaction);
            sOIDBitacora = bitacoraDao.CREATE_OID();
            // The new OID is written into bitacoraDto before the insert.
            bitacoraDto.sOIDBitacora = sOIDBitacora;
            pbExito = bitacoraDao.INSERT_BITACORA(bitacoraDto);
            return pbExito;
        }

        public Boolean GetResultExito()
        {
            // Stays false if the weekend insert was declined or the indicator insert failed.
            return bExito;
        }

        public String GetResultMensaje()
        {
            return sMensaje;
        }

        private void ObtenerAsistencias() 
        {
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            iCount = indicadorPersonalDao.COUNT_INDICADOR_PERSONAL(indicadorPersonalDto);
        }


        public Int64 GetResultAsistencias()
        {
            return iCount;
        }
    }
}

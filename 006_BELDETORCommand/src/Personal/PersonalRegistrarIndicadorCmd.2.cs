/*
 * Records a staff indicator entry and its log entry, asking for confirmation on weekends. On
 * Saturday or Sunday, PerformOperation raises MandaMensaje with a yes/no question and continues
 * only if the reply is 1. The indicator is inserted through IndicadorPersonalDao first, and a
 * BitacoraDto with a new OID is written only when that insert succeeds. Finally, whatever
 * happened, the indicator records for the same DTO are counted into iCount, which
 * GetResultAsistencias returns.
 */
using System;
using Microsoft.VisualBasic;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;

using BELDETOR.Dao.Personal;
using BELDETOR.Dao;

using BELDETOR.Dto.Personal;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalRegistrarIndicadorCmd : AbstractCmd
    {
        /// <summary>
        /// The handler answers through the ref parameter, which returns respuesta to the caller.
        /// </summary>
        public delegate void Mensaje(string mensaje, bool tipoMensaje, MsgBoxStyle opcion, ref int respuesta);
        public event Mensaje MandaMensaje;
        private IndicadorPersonalDto indicadorPersonalDto;
        private BitacoraDto bitacoraDto;
        private bool bExito = false;
        private string sOIDBitacora = "";
        private string sMensaje = "";
        private long iCount;

        public PersonalRegistrarIndicadorCmd(IndicadorPersonalDto dto, BitacoraDto bitacoraDto)
        {
            this.indicadorPersonalDto = dto;
            this.bitacoraDto = bitacoraDto;

            bIsEncrypted = true;
        }
        /// <summary>
        /// With no subscriber the event is not raised, and respuesta keeps its incoming value.
        /// </summary>
        private void MuestraMensaje(string mensaje, bool tipoMensaje, MsgBoxStyle opcion, ref int respuesta)
        {
            if (MandaMensaje != null)
                MandaMensaje(mensaje, tipoMensaje, opcion, ref respuesta);

        }
        protected override string GetName()
        {
            return "PersonalRegistrarIndicadorCmd";
        }

        protected override string GetArgumentString()
        {
            return indicadorPersonalDto.ToString() + " " + bitacoraDto.ToString();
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
            bool bRes = true;
            if ((DateTime.Now.DayOfWeek == DayOfWeek.Saturday) || (DateTime.Now.DayOfWeek == DayOfWeek.Sunday)) {
                int iResp = 0;
                // iResp starts at 0, so with no handler or any reply other than 1, nothing is
                // inserted on a weekend and bExito stays false.
                MuestraMensaje("Intenta registrar una asistencia en fin de semana. ¿Desea continuar?. ", false, MsgBoxStyle.YesNo, ref iResp);
                if (iResp == 1)
                {
                        if (InsertarIndicadorPersonal())
                        {
                            InsertarBitacora();
                            bRes = true;
                        }
                }
            }
            else
            {
                if (InsertarIndicadorPersonal())
                {
                    InsertarBitacora();
                    bRes = true;
                }
            }

            ObtenerAsistencias();

            return bRes;
        }

        private bool BuscarIndicadorPersonal()
        {
            bool bReturn = false;
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);

            iCount = indicadorPersonalDao.COUNT_INDICADOR_PERSONAL(indicadorPersonalDto);
            if (iCount == 0) 
                bReturn = true;
            else
                bReturn = false;
                

            return bReturn;
        }

        private bool InsertarIndicadorPersonal()
        {
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);
            // bExito holds the insert result and is what GetResultExito returns.
            bExito = indicadorPersonalDao.INSERT_INDICADOR_PERSONAL(indicadorPersonalDto);

            return bExito;
        }

        private bool InsertarBitacora()
        {
            
            bool bResult = false;
            // The OID is created and assigned to bitacoraDto before INSERT_BITACORA, which
            // receives it as part of that DTO.
            BitacoraDao bitacoraDao = new BitacoraDao(this.sqlConnection, this.sqlTransaction);

            //Generar el OID de Bitacora
            sOIDBitacora = bitacoraDao.CREATE_OID();
            //asignamos OID a la bitacora
            bitacoraDto.sOIDBitacora = sOIDBitacora;

            //inserta en bitacora
            bResult = bitacoraDao.INSERT_BITACORA(bitacoraDto);

            return bResult;
        }

        public bool GetResultExito()
        {
            return bExito;
        }
        public string GetResultMensaje()
        {
            return sMensaje;
        }


        //obtiene el total de asistencias registradas
        private void ObtenerAsistencias() {
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);

            // Runs after any insert, so the count includes a record added in this run; it
            // overwrites iCount.
            iCount = indicadorPersonalDao.COUNT_INDICADOR_PERSONAL(indicadorPersonalDto);
        }


        public long GetResultAsistencias() {
            return iCount;
        }

    }
}

/*
 * Records one attendance entry in a command that reports itself as transactional. Validation first
 * rejects the call when the current month is marked closed. PerformOperation then creates a key
 * and inserts the attendance row. It adds an authorised-person row for person type 2 and a log row
 * for manual entries. The generated attendance key links the attendance and authorised-person
 * rows, and both generated keys are exposed after execution.
 */
using System;

using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobRegistrarAsistenciaCmd : AbstractCmd
    {
        private AsistenciaExtendedDto asistenciaDto;
        private BitacoraDto bitacoraDto;
        /// <summary>
        /// Authorised person key. It is copied into an authorised-person row only when the person
        /// type is 2.
        /// </summary>
        private String sCvePersonaAutorizada;
        private AsistenciaPersonaAutDto asistenciaPersonaAutDto = new AsistenciaPersonaAutDto();
        /// <summary>
        /// Attendance key from CREATE_OIDCLAVE_ASISTENCIA. It stays 0 until InsertarAsistencia
        /// runs, and a 0 key skips the log insert.
        /// </summary>
        private Int64 iOID = 0;
        /// <summary>
        /// Log key. It stays empty unless InsertarBitacora runs.
        /// </summary>
        private String sOIDBitacora = "";        

        public CtrlPobRegistrarAsistenciaCmd(AsistenciaExtendedDto asistenciaDto, BitacoraDto bitacoraDto, String scvePersonaAutorizada)
        {
            this.asistenciaDto = asistenciaDto;
            this.bitacoraDto = bitacoraDto;
            this.sCvePersonaAutorizada = scvePersonaAutorizada;            
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobRegistrarAsistenciaCmd";
        }

        //------------------------------------------------
        protected override String GetArgumentString()
        {
            return asistenciaDto.ToString() + " " + bitacoraDto.ToString();
        }

        //------------------------------------------------
        protected override Boolean IsTransactional()
        {
            return true;
        }

        //------------------------------------------------
        protected override Boolean IsValidInput()
        {
            Boolean exito = true;

            BitacoraEnviosDao daoBit = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto dtoBit = new BitacoraEnviosDto();

            // The month key is the current year followed by the month padded to two digits, so
            // month 7 becomes 07 after the year.
            dtoBit.sMesInfo = System.DateTime.Now.Year.ToString() + System.DateTime.Now.Month.ToString().PadLeft(2, '0');

            // A true status means the month is closed. The validation error is recorded and false
            // is returned.
            if (daoBit.GET_ESTATUS_MES_ENVIO(dtoBit))
            {
                AddValidationError("El mes se encuentra cerrado");
                exito = false;
            }

            return exito;
        }
        //------------------------------------------------
        protected override Boolean PerformOperation()
        {
            bool exito = false;
            if (InsertarAsistencia() == true)
            {
                exito = true;
                // Type 2 persons also need an authorised-person row. If that insert fails, the
                // result turns false and the log insert is skipped.
                if (asistenciaDto.iCveTipoPersona == 2)
                {
                    exito = InsertarAsistenciaAutorizados();                    
                }
                                                    
                if (exito && iOID != 0)
                {
                    // The log row is written only for manual entries (iEsManual 1). Other entries
                    // succeed without it.
                    if (asistenciaDto.iEsManual == 1)
                    {
                        exito = InsertarBitacora();
                    }
                }
                // Once the attendance row is inserted, the operation reports success only when the
                // authorised-person and log inserts that apply also succeed.
            }
            else
            {
                exito = false;
            }
            return exito;
        }

        //------------------------------------------------
        private bool InsertarAsistencia()
        {
            bool exito = false;
            AsistenciaDao intakeDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            // The generated key is kept in iOID and, cast to int, stored as the row's
            // iConsecutivo. The authorised-person row reuses the same value.
            iOID = intakeDao.CREATE_OIDCLAVE_ASISTENCIA( asistenciaDto );
            asistenciaDto.iConsecutivo = (int)iOID;
            exito = intakeDao.INSERT_ASISTENCIA( asistenciaDto );
            return exito;
        }

        private bool InsertarAsistenciaAutorizados()
        {
            bool exito = false;
            AsistenciaPersonaAutDao intakeDao = new AsistenciaPersonaAutDao(this.sqlConnection, this.sqlTransaction);
            // The shared field DTO is reset with StartNullDto before its fields are filled for
            // this insert.
            asistenciaPersonaAutDto.StartNullDto();
            asistenciaPersonaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;
            asistenciaPersonaAutDto.dFecha = asistenciaDto.dFecha;
            asistenciaPersonaAutDto.iConsecutivo = (int)iOID;
            asistenciaPersonaAutDto.sCURPNino = asistenciaDto.sCURPNino;
            asistenciaPersonaAutDto.sCvePersonaAutorizada = sCvePersonaAutorizada;
            exito = intakeDao.INSERT_ASISTENCIA_AUTORIZADOS(asistenciaPersonaAutDto);
            
            return exito;
        }

        private bool InsertarBitacora()
        {
            bool exito = false;
            BitacoraDao daoBitacora = new BitacoraDao(this.sqlConnection, this.sqlTransaction);
            // The new log key is written into the caller's bitacoraDto, so the caller sees it on
            // that object as well as through GetResultOIDBitacora.
            sOIDBitacora = daoBitacora.CREATE_OID();
            bitacoraDto.sOIDBitacora = sOIDBitacora;
            exito = daoBitacora.INSERT_BITACORA( bitacoraDto );
            return exito;
        }

        //------------------------------------------------
        public Int64 GetResultOIDClave()
        {
            return iOID;
        }

        public String GetResultOIDBitacora()
        {
            return sOIDBitacora;
        }

    }
}

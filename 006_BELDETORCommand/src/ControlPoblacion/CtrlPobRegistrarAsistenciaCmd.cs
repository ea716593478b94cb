using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework;
using System;
using System.Data.SqlClient;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Records one attendance. Depending on the data, it also records an authorised-person row and
    /// a manual-entry log, all through the same sqlConnection and sqlTransaction.
    /// </summary>
    public class CtrlPobRegistrarAsistenciaCmd : AbstractCmd
    {
        AsistenciaExtendedDto asistenciaDto;

        BitacoraDto bitacoraDto;

        AsistenciaPersonaAutDto asistenciaPersonaAutDto = new AsistenciaPersonaAutDto();

        long iOID = 0;

        string sOIDBitacora = "";

        string sCvePersonaAutorizada;

        /// <summary>
        /// TRANSACCION PARA INSERTAR ASISTENCIA
        /// inserta la Asistencia, de ser persona autorizada
        /// inserta en la asistencia de autorizados y de ser
        /// registro manual inserta en la bitácora.
        /// </summary>
        public CtrlPobRegistrarAsistenciaCmd(AsistenciaExtendedDto asistenciaDto, BitacoraDto bitacoraDto, string scvePersonaAutorizada)
            : base()
        {
            this.asistenciaDto = asistenciaDto;

            this.bitacoraDto = bitacoraDto;

            sCvePersonaAutorizada = scvePersonaAutorizada;

            bIsEncrypted = true;
        }

        
        /// <summary>
        /// Obtiene el nombre de la tarea
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobRegistrarAsistenciaCmd";
        }

        /// <summary>
        /// Obtiene la cadena de argumentos en forma de texto
        /// </summary>
        /// <returns>String que contiene los argumentos de la tarea</returns>
        protected override string GetArgumentString()
        {
            return asistenciaDto.ToString() + " " + bitacoraDto.ToString();
        }

        /// <summary>
        /// Indica si la operación necesita encapsularse dentro de una transacción
        /// True= Tarea Transaccional. Se necesita manejar transacciones
        /// False= Tarea No Transaccional. No se necesita manejar transacciones
        /// </summary>
        protected override bool IsTransactional()
        {
            // Transactional, because up to three inserts share sqlTransaction and depend on the
            // same consecutive.
            return true;
        }

        /// <summary>
        /// Valida la integridad de los parámetros de entrada 
        /// de la operación
        /// </summary>
        protected override bool IsValidInput()
        {
            bool result = true;

            //Consultamos estatus de mes envio
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();
            // Month key is the four-digit year plus the zero-padded month, so month 3 gives "03"
            // and the key has six digits. It uses the server clock, not asistenciaDto.dFecha.
            bitacoraEnviosDto.sMesInfo = DateTime.Now.Year + DateTime.Now.Month.ToString().PadLeft(2, '0');
            // True means the month is closed, and then no insert is attempted.
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
            {
                AddValidationError("El mes se encuentra cerrado");
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Realiza la operación
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bExito = false;
           
            // When the attendance insert fails, neither the authorised-person row nor the log is
            // written.
            if (InsertarAsistencia())
            {
                bExito = true;
                ///AGRGAMOS LA VALIDACION DE PERSONA AUTORIZADA
                if (asistenciaDto.iCveTipoPersona == 2)
                {
                    bExito = InsertarAsistenciaAutorizados();
                }

                // The log is written only for a non-zero consecutive and a manual entry (iEsManual
                // 1).
                if (iOID != 0)
                {
                    if (asistenciaDto.iEsManual == 1)
                    {
                        bExito = bExito && InsertarBitacora();
                    }

                }
            }
            else
            {
                bExito = false;
            }
            return bExito;
        }

         private bool InsertarAsistencia()
        {
            bool result = false;

            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);

            // The generated OID must exist before either insert, because it becomes iConsecutivo
            // on both the attendance row and the authorised-person row. It is narrowed to int.
            iOID = asistenciaDao.CREATE_OIDCLAVE_ASISTENCIA(asistenciaDto);

            asistenciaDto.iConsecutivo = (int)iOID;

            result = asistenciaDao.INSERT_ASISTENCIA(asistenciaDto);


            return result;
        }

         private bool InsertarAsistenciaAutorizados()
         {
             bool result = false;

             AsistenciaPersonaAutDao asistenciaPersonaAutDao = new AsistenciaPersonaAutDao(sqlConnection, sqlTransaction);
             asistenciaPersonaAutDto.StartNullDto();

             asistenciaPersonaAutDto.sMesIngreso = asistenciaDto.sMesIngreso;
             asistenciaPersonaAutDto.dFecha = asistenciaDto.dFecha;
             asistenciaPersonaAutDto.iConsecutivo = (int)iOID;
             asistenciaPersonaAutDto.sCURPNino = asistenciaDto.sCURPNino;
             asistenciaPersonaAutDto.sCvePersonaAutorizada = sCvePersonaAutorizada;

             result = asistenciaPersonaAutDao.INSERT_ASISTENCIA_AUTORIZADOS(asistenciaPersonaAutDto);
             return result;


         }

        private bool InsertarBitacora()
        {
              bool result = false;

              BitacoraDao bitacoraDao = new BitacoraDao(sqlConnection, sqlTransaction);

              // The OID is created only when a log is written, so GetResultOIDBitacora returns ""
              // otherwise.
              sOIDBitacora = bitacoraDao.CREATE_OID();

              bitacoraDto.sOIDBitacora = sOIDBitacora;

              result = bitacoraDao.INSERT_BITACORA (bitacoraDto);
              return result;
        }



        /// <summary>
        /// Returns 0 until InsertarAsistencia has run.
        /// </summary>
        public long GetResultOIDClave()
        {
            return iOID;
        }
        public string GetResultOIDBitacora()
        {
            return sOIDBitacora;
        }
    }
}

using Microsoft.VisualBasic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Succeeds only if the child's CURP has at least one row from the same search used by
    /// CtrlPobSearchCambioSalaHuellaCmd.
    /// </summary>
    public class CtrlPobValidarCambioSalaNinoHuellaCmd : AbstractCmd
    {
        NinoDto ninoDto;
        
        NinoDto resultNino;

        AsistenciaExtendedDto resultAsistenciaExtendedDto = new AsistenciaExtendedDto();

        string sMensaje = "";

        public CtrlPobValidarCambioSalaNinoHuellaCmd(NinoDto nino)
            : base()
        {
            ninoDto = nino;

            bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la tarea
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobValidarCambioSalaNinoHuellaCmd";
        }

        /// <summary>
        /// Obtiene la cadena de argumentos en forma de texto
        /// </summary>
        /// <returns>String que contiene los argumentos de la tarea</returns>
        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
        }

        /// <summary>
        /// Indica si la operación necesita encapsularse dentro de una transacción
        /// True= Tarea Transaccional. Se necesita manejar transacciones
        /// False= Tarea No Transaccional. No se necesita manejar transacciones
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida la integridad de los parámetros de entrada 
        /// de la operación
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bRespuesta = false;

            // Only ninoDto.sCURPNino is used, and the other fields of ninoDto are ignored.
            if (ObtenerTurnoSalaByCurpMesIngreso())
            {

                bRespuesta = true;
            }
                    
            else
            {
                // The message is set only on failure and stays "" when the child is found.
                sMensaje = "El Menor NO esta registrado en alguna Sala para este Mes";

                bRespuesta = false; //NO SE ENCONTRO REGISTRO
            }
                    

            return bRespuesta;
        }


       

       

        private bool ObtenerTurnoSalaByCurpMesIngreso()
        {
            bool bIsOk = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            SalaNinoDto dtoSalaNino = new SalaNinoDto();

            dtoSalaNino.sCURPNino = ninoDto.sCURPNino;

            List<SalaNinoExtendedDto> list = new List<SalaNinoExtendedDto>();

            list = salaNinoDao.SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(dtoSalaNino);
             
            // Any returned row counts as registered, and the row contents are not inspected.
            if (list.Count > 0)
            {
                bIsOk = true;
            }
            else
            {
                bIsOk = false;
            }
            return bIsOk;
        }

      

       

        public string GetResultMensaje()
        {
            return sMensaje;
        }

    }
}

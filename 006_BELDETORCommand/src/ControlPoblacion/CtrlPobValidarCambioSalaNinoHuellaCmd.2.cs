/*
 * Checks only that a child, given by CURP, has at least one row from
 * SEARCH_VERIFICA_CAMBIO_SALA_HUELLA. PerformOperation returns true when a row comes back.
 * Otherwise it sets a message for GetResultMensaje and returns false.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobValidarCambioSalaNinoHuellaCmd : AbstractCmd
    {
        private NinoDto ninoDto;
        private NinoDto resultNino;
        private AsistenciaExtendedDto resultAsistenciaExtendedDto = new AsistenciaExtendedDto();
        /// <summary>
        /// Empty on success. It holds the rejection text only when no room row is found.
        /// </summary>
        private String sMensaje = "";

        public CtrlPobValidarCambioSalaNinoHuellaCmd(NinoDto nino)
        {
            ninoDto = nino;            
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobValidarCambioSalaNinoHuellaCmd";
        }

        //------------------------------------------------
        protected override String GetArgumentString()
        {
            return ninoDto.ToString();
        }

        //------------------------------------------------
        protected override Boolean IsTransactional()
        {
            return false;
        }

        //------------------------------------------------
        protected override Boolean IsValidInput()
        {
            return true;
        }
        //------------------------------------------------
        protected override Boolean PerformOperation()
        {
            bool exito = false;            

            if (ObtenerTurnoSalaByCurpMesIngreso() == true)
            {
                exito = true;
            }
            else
            {
                sMensaje = "El Menor NO esta registrado en alguna Sala para este Mes";
                return false;
            }                
            return exito;
        }        

        private bool ObtenerTurnoSalaByCurpMesIngreso()
        {
            bool exito = false;
            SalaNinoDao daoSalaNino = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            SalaNinoDto dtoSalaNino = new SalaNinoDto();
            // The filter carries only the CURP from the input child. No other field of the input
            // is used.
            dtoSalaNino.sCURPNino = ninoDto.sCURPNino;
            List<SalaNinoExtendedDto> listReulstSalaNinoDto = new List<SalaNinoExtendedDto>();
            listReulstSalaNinoDto = daoSalaNino.SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(dtoSalaNino);
            // Any returned row counts as registered, and the rows themselves are discarded.
            if (listReulstSalaNinoDto.Count > 0)
            {
                exito = true;
            }
            else
            {
                exito = false;
            }

            return exito;
        }
        
        //------------------------------------------------
        public String GetResultMensaje()
        {
            return sMensaje;
        }
    }
}

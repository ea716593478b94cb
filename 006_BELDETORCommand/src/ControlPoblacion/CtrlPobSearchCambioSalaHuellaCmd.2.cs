/*
 * Looks up a child's room assignments for the fingerprint room-change check. PerformOperation
 * passes the given filter to SEARCH_VERIFICA_CAMBIO_SALA_HUELLA and keeps the returned list for
 * GetResult. It always reports success, including when the list comes back empty.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobSearchCambioSalaHuellaCmd : AbstractCmd
    {
        private SalaNinoDto salaNinoDto;
        private List<SalaNinoExtendedDto> listResultSalaNinoExtendedDto = new List<SalaNinoExtendedDto>();

        public CtrlPobSearchCambioSalaHuellaCmd(SalaNinoDto dto)
        {
            salaNinoDto = dto;            
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobSearchCambioSalaHuellaCmd";
        }

        //------------------------------------------------
        protected override String GetArgumentString()
        {
            return salaNinoDto.ToString();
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
            bool exito = true;
            SalaNinoDao daoSalaNino = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            // The DAO result replaces the initial empty list. An empty result is not treated as
            // failure here.
            listResultSalaNinoExtendedDto = daoSalaNino.SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(salaNinoDto);
                    
            return exito;
        }
                

        //------------------------------------------------
        public List<SalaNinoExtendedDto> GetResult()
        {
            // Returns an empty list until PerformOperation has run.
            return listResultSalaNinoExtendedDto;
        }
    }
}

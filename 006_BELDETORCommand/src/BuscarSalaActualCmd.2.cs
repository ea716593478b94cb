/*
 * Looks up a child's current room by passing the input SalaNinoDto to
 * SalaNinoDao.GET_SALA_BY_CURP_MESING, with the encryption key open. The caller runs Execute and
 * then reads the record found from GET_SALA.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command
{
    public class BuscarSalaActualCmd : AbstractCmd
    {
        private SalaNinoDto salaninoRDto;
        private SalaNinoDto salaninoDto;
        private  String sDescSalaActual;

        public BuscarSalaActualCmd(SalaNinoDto dto)
        {
            this.salaninoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "BuscarSalaActualCmd";
        }

        protected override String GetArgumentString()
        {
            return salaninoRDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean retorno = false;
            SalaNinoDao salanino_dao = new SalaNinoDao(sqlConnection,sqlTransaction);
            salaninoRDto = salanino_dao.GET_SALA_BY_CURP_MESING(salaninoDto);
          
            // retorno is never set to true. Because the command is not transactional, the value
            // changes nothing in Execute.
            return retorno;
        }

        public SalaNinoDto GET_SALA()
        {
            return salaninoRDto;
        }

       
    }
}

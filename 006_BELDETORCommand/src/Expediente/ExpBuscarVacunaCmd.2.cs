/*
 * Lists vaccines of a given type through VacunaDao.SEARCH_VACUNA_POR_TIPO, using the caller's
 * VacunaDto as the filter, and exposes the list through GetResultVacunas. The search runs outside
 * a transaction and PerformOperation always returns true.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarVacunaCmd : AbstractCmd
    {
        private VacunaDto vacunaDto;
        private List<VacunaDto> listVacunaDto;


        /// <summary>
        /// The constructor does not set bIsEncrypted, so the inherited value stays in effect.
        /// </summary>
        public ExpBuscarVacunaCmd(VacunaDto dto)
        {
            vacunaDto = dto;
        }
        protected override string GetName()
        {
            return "ExpBuscarVacunaCmd";
        }
        protected override string GetArgumentString()
        {
            return vacunaDto.ToString();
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
            bool resultado = true;
            VacunaDao dao = new VacunaDao(sqlConnection, sqlTransaction);
            listVacunaDto= dao.SEARCH_VACUNA_POR_TIPO(vacunaDto);


            return resultado;
        }

        public List<VacunaDto> GetResultVacunas()
        {
            return listVacunaDto;
        }
    }
}

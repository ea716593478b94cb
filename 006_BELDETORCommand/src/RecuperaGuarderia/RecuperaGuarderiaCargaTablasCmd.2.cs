/*
 * Fetches table data into a DataSet through RCG_TablaEnviarDao.GET_ALL_TABLE, using the table
 * descriptor and field-list string given to the constructor. GetTablas returns the data after
 * Execute. The command is not transactional and does not open the key.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Data;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaCargaTablasCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoTablas;
        private string scampos;
        /// <summary>
        /// Starts as an empty DataSet, so GetTablas returns an empty set rather than null if
        /// Execute fails before the DAO call.
        /// </summary>
        private DataSet tablas = new DataSet();

        public RecuperaGuarderiaCargaTablasCmd(RCG_TablaEnviaDto tbl, string campos)
            : base()
        {
            this.dtoTablas = tbl;
            this.scampos = campos;
        }

        protected override String GetName()
        {
            return "RecuperaGuarderiaCargaTablas";
        }

        protected override String GetArgumentString()
        {
            return dtoTablas.ToString();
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
            // Starts true and never changes; a DAO failure is reported only through the error
            // list.
            Boolean bSuccess = true;

            

            RCG_TablaEnviarDao rcg_tablaenviar_dao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            tablas = rcg_tablaenviar_dao.GET_ALL_TABLE(dtoTablas, scampos);
          

            return bSuccess;
        }

        public DataSet GetTablas()
        {
            return tablas;
        }

    }
}

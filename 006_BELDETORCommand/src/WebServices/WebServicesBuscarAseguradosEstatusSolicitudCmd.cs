/*
 * Runs one non-transactional read: the constructor stores the status key and sets bIsEncrypted,
 * PerformOperation builds an AseguradoDao on the inherited connection and transaction and keeps
 * the list it returns, and GetResult hands that list back after execution.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.WebServices
{
    /// <summary>
    /// The insured persons whose children have a request in the given status (3 enrolled, 1 and 2
    /// pending), for the SINDO rights-validity checks (AseguradoDao.SEARCH_ASEGURADOS_ESTATUS_SOLICITUD).
    /// </summary>
    public class WebServicesBuscarAseguradosEstatusSolicitudCmd : AbstractCmd
    {
        private int iCveEstatus;
        /// <summary>
        /// Starts empty, so GetResult called before the command runs returns an empty list, not
        /// null.
        /// </summary>
        private List<AseguradoDto> listAseguradoDto = new List<AseguradoDto>();

        public WebServicesBuscarAseguradosEstatusSolicitudCmd(int estatus)
        {
            iCveEstatus = estatus;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesBuscarAseguradosEstatusSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            // The status alone identifies the call: 3 gives "3".
            return iCveEstatus.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            // Any status value passes; an unknown one reaches the query unchanged.
            return true;
        }

        protected override bool PerformOperation()
        {
            AseguradoDao dao = new AseguradoDao(sqlConnection, sqlTransaction);
            listAseguradoDto = dao.SEARCH_ASEGURADOS_ESTATUS_SOLICITUD(iCveEstatus);
            return true;
        }

        public List<AseguradoDto> GetResult()
        {
            return listAseguradoDto;
        }
    }
}

/*
 * Looks up every person linked to a child's CURP through CredencialDao.SEARCH_PERSONAS_BY_CURP and
 * keeps only the credentials whose iCveEstatus equals 6. The constructor stores the request and
 * sets the inherited bIsEncrypted flag. PerformOperation fills listResultCredenciales, and
 * GetResultCredenciales returns that list.
 */
using Microsoft.VisualBasic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework;
using System.Collections.Generic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBuscarAutorizadosCmd : AbstractCmd
    {
        private CredencialDto credencialDto = null;
        private List<CredencialExtendedDto> listCredenciales = null;
        /// <summary>
        /// Created up front so the getter returns an empty list, not null, when nothing matches or
        /// before the command runs.
        /// </summary>
        private List<CredencialExtendedDto> listResultCredenciales = new List<CredencialExtendedDto>();

        public CtrlPobBuscarAutorizadosCmd(CredencialDto dto)
        {
            this.credencialDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobBuscarAutorizadosCmd";
        }

        protected override string GetArgumentString()
        {
            return credencialDto.ToString();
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
            bool bResult = true;
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            // The full DAO list is kept in listCredenciales, but only the filtered copy is
            // exposed.
            listCredenciales = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);
            if (this.listCredenciales.Count > 0)
            {
                foreach (CredencialExtendedDto item in listCredenciales)
                {
                    // Only status 6 passes; for example rows with statuses 6, 3 and 6 leave two
                    // entries in the result.
                    if (item.iCveEstatus == 6)
                        listResultCredenciales.Add(item);
                }
            }

            return bResult;
        }

        public List<CredencialExtendedDto> GetResultCredenciales()
        {
            return this.listResultCredenciales;
        }
    }
}

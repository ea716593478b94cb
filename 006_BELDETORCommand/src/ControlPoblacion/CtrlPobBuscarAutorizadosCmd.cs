/*
 * Lists the people tied to a child's CURP whose credential status is 6, which the sibling commands
 * treat as the active credential. PerformOperation queries CredencialDao.SEARCH_PERSONAS_BY_CURP
 * with the supplied CredencialDto and keeps only the matching rows. GetResultCredenciales returns
 * the filtered list.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobBuscarAutorizadosCmd : AbstractCmd
    {
        CredencialDto credencialDto;
        List<CredencialExtendedDto> listCredenciales;
        /// <summary>
        /// Created up front, so GetResultCredenciales returns an empty list rather than null when
        /// nothing matches or the command has not run.
        /// </summary>
        List<CredencialExtendedDto> listResultCredenciales = new List<CredencialExtendedDto>();

        public CtrlPobBuscarAutorizadosCmd(CredencialDto dto)
        {
            this.credencialDto = dto;

            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobBuscarAutorizadosCmd";
        }

        protected override String GetArgumentString()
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
            bool result = true;
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);

            listCredenciales = credencialDao.SEARCH_PERSONAS_BY_CURP(credencialDto);

            // Rows whose iCveEstatus is anything other than 6 are dropped. With three rows of
            // status 6, 4 and 6, two are returned.
            if (listCredenciales.Count > 0)
            {
                foreach (CredencialExtendedDto tempDto in listCredenciales)
                {
                    if (tempDto.iCveEstatus == 6)
                        listResultCredenciales.Add(tempDto);
                }
            }

            return result;
        }

        public List<CredencialExtendedDto> GetResultCredenciales()
        {
            return listResultCredenciales;
        }
    }
}

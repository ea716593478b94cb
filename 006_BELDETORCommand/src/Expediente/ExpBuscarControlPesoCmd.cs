/*
 * Fetches the two parts of the control-peso report: the row list from SEARCH_REPORTE_CONTROL_PESO
 * and the NinoExtendedDto header from GET_REPORTE_CONTROL_PESO, both keyed on the same CURP. The
 * command fails with a validation message unless both parts are present.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarControlPesoCmd : AbstractCmd
    {
        NinoExtendedDto ninoDto;
        List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto;
        NinoTallaPesoDto ninoTallaPesoDto;

        public ExpBuscarControlPesoCmd(NinoTallaPesoDto dto)
        {
            this.ninoTallaPesoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarControlPesoCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoTallaPesoDto.ToString();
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
            Boolean x = true;

            NinoTallaPesoDao ninoTallaPesoDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            // NinoDao takes a NinoDto filter, so the CURP from the input is copied into a fresh
            // one.
            NinoDto ninoFilterDto = new NinoDto();
            ninoFilterDto.sCURPNino = ninoTallaPesoDto.sCURPNino;

            listNinoTallaPesoDto = ninoTallaPesoDao.SEARCH_REPORTE_CONTROL_PESO(ninoTallaPesoDto);
            ninoDto = ninoDao.GET_REPORTE_CONTROL_PESO(ninoFilterDto);

            // A missing header or zero rows each fails the command with the same message. Because
            // the null test comes first, Count is not read when the header is absent.
            if (ninoDto == null || listNinoTallaPesoDto.Count == 0)
            {
                AddValidationError("No hay datos para generar el reporte.");
                x = false;
            }
            

            return x;
        }

        /// <summary>
        /// These fields are not cleared on failure: after a false result the rows may still be
        /// here, or the header may be null.
        /// </summary>
        public List<NinoTallaPesoExtendedDto> GetResult()
        {
            return this.listNinoTallaPesoDto;
        }

        public NinoExtendedDto GetResultEncabezado()
        {
            return this.ninoDto;
        }

    }
}

/*
 * Builds the vaccine report list. The omitted vaccines in alVacunasOmitidas are joined into one
 * string, which is stored on the caller's dto. That dto is then passed to SEARCH_REPORTE_VACUNAS.
 * Because the caller's dto is modified, its sVacunasOmitidas reflects the last run.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarReporteVacunasCmd : AbstractCmd
    {
        CartillaVacunacionExtendedDto carillaVacunacionExtendedDto;
        List<NinoExtendedDto> resultNinoDto;
        String sVacunasOmitidas = "";
        public ExpBuscarReporteVacunasCmd(CartillaVacunacionExtendedDto dto)
        {
            this.carillaVacunacionExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarReporteVacunasCmd";
        }

        protected override string GetArgumentString()
        {
            return this.carillaVacunacionExtendedDto.ToString();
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
            // Always true; an empty report list is not treated as a failure.
            Boolean x = true;

            CartillaVacunacionDao daoVacunacion = new CartillaVacunacionDao(this.sqlConnection, this.sqlTransaction);
            sVacunasOmitidas = CommonUtils.GetStrVacunasOmitidas(carillaVacunacionExtendedDto.alVacunasOmitidas);
            // When CommonUtils.GetStrVacunasOmitidas yields null or empty, the value goes through
            // CommonUtils.toStr before it is stored.
            if (String.IsNullOrEmpty(sVacunasOmitidas))
                sVacunasOmitidas = CommonUtils.toStr(sVacunasOmitidas);

            // Must be set before the search, because the DAO receives the whole dto as its filter.
            carillaVacunacionExtendedDto.sVacunasOmitidas = sVacunasOmitidas;
            resultNinoDto = daoVacunacion.SEARCH_REPORTE_VACUNAS(carillaVacunacionExtendedDto);

            return x;
        }

        public List<NinoExtendedDto> GetResultReporteVacunas()
        {
            return resultNinoDto;
        }
    }
}

/*
 * Runs the vaccination report search. It turns the input CartillaVacunacionExtendedDto's list of
 * omitted vaccines into one string through CommonUtils, writes that string back onto the same DTO,
 * and passes the DTO to CartillaVacunacionDao.SEARCH_REPORTE_VACUNAS. The matching children come
 * back as a list read through GetResultReporteVacunas.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarReporteVacunasCmd : AbstractCmd
    {
        private CartillaVacunacionExtendedDto carillaVacunacionExtendedDto;
        private List<NinoExtendedDto> resultNinoDto;
        private string sVacunasOmitidas = "";

        public ExpBuscarReporteVacunasCmd(CartillaVacunacionExtendedDto dto)
        {
            carillaVacunacionExtendedDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpBuscarReporteVacunasCmd";
        }
        protected override string GetArgumentString()
        {
            return carillaVacunacionExtendedDto.ToString();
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
            CartillaVacunacionDao dao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            sVacunasOmitidas = CommonUtils.GetStrVacunasOmitidas(carillaVacunacionExtendedDto.alVacunasOmitidas);
            // When the helper yields null or an empty string, the value goes once through
            // CommonUtils.toStr before it is stored.
            if(string.IsNullOrEmpty(sVacunasOmitidas))
                sVacunasOmitidas = CommonUtils.toStr(sVacunasOmitidas);
            // The string must be on the input DTO before the search, because the DAO receives only
            // that DTO. As a side effect, the caller's object is changed.
            carillaVacunacionExtendedDto.sVacunasOmitidas = sVacunasOmitidas;

            resultNinoDto = dao.SEARCH_REPORTE_VACUNAS(carillaVacunacionExtendedDto);
            return resultado;
        }

        public List<NinoExtendedDto> GetResultReporteVacunas()
        {
            return resultNinoDto;
        }
    }
}

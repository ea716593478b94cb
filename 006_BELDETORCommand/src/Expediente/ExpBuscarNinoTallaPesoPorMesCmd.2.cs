/*
 * Searches a child's monthly height and weight entries through
 * NinoTallaPesoDao.SEARCH_NINO_TALLA_PESO_POR_MES, then turns each entry's numeric weight and
 * height into display strings. formatFields must run after the search because it walks the list
 * the DAO returned. GetResult hands back that same list with the string fields filled in.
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
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarNinoTallaPesoPorMesCmd : AbstractCmd
    {
        private List<NinoTallaPesoExtendedDto> listNinoTallaPesoDto;
        private NinoTallaPesoExtendedDto ninoTallaPesoDto;

        public ExpBuscarNinoTallaPesoPorMesCmd(NinoTallaPesoExtendedDto dto)
        {
            ninoTallaPesoDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpBuscarNinoTallaPesoPorMesCmd";
        }
        protected override string GetArgumentString()
        {
            return ninoTallaPesoDto.ToString();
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
            NinoTallaPesoDao daneoTallaPeso = new NinoTallaPesoDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            listNinoTallaPesoDto = daneoTallaPeso.SEARCH_NINO_TALLA_PESO_POR_MES(ninoTallaPesoDto);
            // Formatting changes the DTOs inside the returned list in place, so no second list is
            // built.
            formatFields();

            return resultado;
        }
        public List<NinoTallaPesoExtendedDto> GetResult()
        {
            return listNinoTallaPesoDto;
        }
        public void formatFields()
        {
            
            foreach (NinoTallaPesoExtendedDto dto in listNinoTallaPesoDto)
            {
                // A value of -1 marks a missing measurement and becomes an empty string. Any other
                // value, such as 12, becomes its ToString text, "12".
                if (dto.nPeso == -1) dto.sPeso = ""; else dto.sPeso = dto.nPeso.ToString();
                if (dto.nTalla == -1) dto.sTalla = ""; else dto.sTalla = dto.nTalla.ToString() ;
            }
        }
    }
}

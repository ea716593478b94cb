/*
 * Fetches the bajas records that match the age-limit search for the given BajaExtendedDto, inside
 * a transaction, and exposes them through GetResult after PerformOperation. Failures from the DAO
 * become a validation error instead of propagating.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto.Bajas;
using BELDETOR.Framework;
using BELDETOR.Framework.Database;

namespace BELDETOR.Command.Inicio
{
    public class InicioBajasPorEdadCmd : AbstractCmd
    {
        private BajaExtendedDto bajaDto = new BajaExtendedDto();
        /// <summary>
        /// Stays the initial empty list when the query throws, because the assignment below is then
        /// never reached.
        /// </summary>
        private List<BajaExtendedDto> lstBajaLimite = new List<BajaExtendedDto>();
        
        public InicioBajasPorEdadCmd(BajaExtendedDto dto)
        {
            this.bajaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InicioBajasPorEdadCmd";
        }

        protected override String GetArgumentString()
        {
            return this.bajaDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;
            BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
            // Any exception from the DAO is caught here; the command then records a validation
            // error and reports false, leaving lstBajaLimite unchanged.
            try
            {
                lstBajaLimite = bajaDao.SEARCH_BAJAS_X_LIMITE_EDAD(bajaDto);
                resultado = true;
            }
            catch
            {
                AddValidationError("Error al realizar el proceso de Bajas por límite de edad.");
            }
            
            return resultado;
        }

        public List<BajaExtendedDto> GetResult()
        {
            return this.lstBajaLimite;
        }
    }
}

/*
 * Runs the search for bajas by age limit at closing as a transactional command and keeps the
 * returned list for GetResult. A failing DAO call does not escape as an exception. It is caught
 * and becomes a validation error with a false result, and the list keeps its previous value.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;

namespace BELDETOR.Command.Inicio
{
    public class InicioBajasPorEdadCmd : AbstractCmd
    {
        private BajaExtendedDto bajaDto = new BajaExtendedDto();
        private List<BajaExtendedDto> lstBajaLimite = new List<BajaExtendedDto>();

        #region Constructores
        public InicioBajasPorEdadCmd(BajaExtendedDto dto)
        {
            bajaDto = dto;
            bIsEncrypted = true;
        }
        #endregion Constructores

        #region Metodos
        protected override string GetName()
        {
            return "InicioBajasPorEdadCmd";
        }

        protected override string GetArgumentString()
        {
            return bajaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool exit = false;

            BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);

            try
            {
                // The list is assigned only if the call returns, so after a failure GetResult
                // still gives the empty list created with the field.
                lstBajaLimite = bajasDao.SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE(bajaDto);
                exit = true;
            }
            catch
            {
                // The bare catch takes every exception type, so any failure in the DAO call ends
                // here with exit still false.
                AddValidationError("Error al realizar el proceso de Bajas por límite de edad.");
            }

            return exit;
        }
        #endregion Metodos

        #region Resultados
        public List<BajaExtendedDto> GetResult()
        {
            return lstBajaLimite;
        }
        #endregion Resultados
    }
}

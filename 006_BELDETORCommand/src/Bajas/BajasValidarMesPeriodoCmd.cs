/*
 * Checks, without writing anything, whether a baja date falls in a month already closed in
 * BitacoraEnvios or in a closed half-month rights period. These are the same first two checks
 * BajasCrearBajaCmd.IsValidInput makes. A closed case adds a validation error and returns false;
 * otherwise the command returns true.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Bajas
{
    public class BajasValidarMesPeriodoCmd : AbstractCmd
    {
        #region Private
        private BajaDto bajaDto;
        private int? iCerrado = null;
        #endregion
        #region Public
        public BajasValidarMesPeriodoCmd(BajaDto dto)
        {
            bajaDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "BajasValidarMesPeriodoCmd";
        }

        protected override string GetArgumentString()
        {
            return bajaDto.ToString();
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
            bool x = false;
            BitacoraEnviosDao beDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            BitacoraEnviosDto beDto = new BitacoraEnviosDto();
            
            // yyyyMM key with the month padded to two digits, so month 9 becomes "09"; dFechaBaja
            // must have a value or .Value throws.
            beDto.sMesInfo = bajaDto.dFechaBaja.Value.Year.ToString() + bajaDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');

            if (beDao.GET_ESTATUS_MES_ENVIO(beDto))
            {
                AddValidationError("No puede aplicar una baja de un mes ya cerrado, modifique la fecha.");
                return false;
            }
            else
            {
                RRE_VigengiaDerechosCierresDao rreVigengiaDerechosCierresDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
                PRE_VigenciaDerechoCierreDto vigenciaDerechoCierreDto = new PRE_VigenciaDerechoCierreDto();
                
                // Days 1 to 15 map to period 1 and days 16 onward to period 2.
                if (bajaDto.dFechaBaja.Value.Day <= 15)
                    vigenciaDerechoCierreDto.iPeriodo = 1;
                else
                    vigenciaDerechoCierreDto.iPeriodo = 2;
                vigenciaDerechoCierreDto.iMes = bajaDto.dFechaBaja.Value.Month;
                vigenciaDerechoCierreDto.iAnio = bajaDto.dFechaBaja.Value.Year;
                vigenciaDerechoCierreDto.bCerrado = true;
                vigenciaDerechoCierreDto = rreVigengiaDerechosCierresDao.GET_EXISTE_PERIODO(vigenciaDerechoCierreDto);
                
                // Any non-null record means the matching period is already closed.
                if (vigenciaDerechoCierreDto != null)
                {
                    AddValidationError("No puede aplicar una baja de un período de vigencias ya cerrado.");
                    return false;
                }
                else
                {
                    // Reached only when neither the month nor the period is closed.
                    x = true;
                    return x;
                }
            }
        }

        public int? GetResult()
        {
            return iCerrado;
        }
        #endregion
    }
}

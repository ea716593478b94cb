/*
 * Rejects the date in BajaDto.dFechaBaja when its month or its half-month period is marked closed.
 * The month check goes through BitacoraEnviosDao with a year-month key. The period check goes
 * through RRE_VigengiaDerechosCierresDao with year, month, period number and a closed flag. The
 * first hit adds a validation error and returns false, so the period check runs only for an open
 * month.
 */
using BELDETOR.Common.Security.Cryptography;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Bajas
{
    public class BajasValidarMesPeriodoCmd : AbstractCmd
    {
        BajaDto bajaDto;
        int? iCerrado = null;

        
        public BajasValidarMesPeriodoCmd(BajaDto dto)
        {
            this.bajaDto = dto;
            this.bIsEncrypted = true;            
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
            bool result = false;
            
            /******************************** MES ***************************************/
            BitacoraEnviosDao bitDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto bitDto = new BitacoraEnviosDto();
            // Builds the year digits followed by the month padded to two digits, so month 7
            // becomes "07" after the year; dFechaBaja must have a value, since .Value on an empty
            // nullable throws InvalidOperationException.
            bitDto.sMesInfo = bajaDto.dFechaBaja.Value.Year.ToString() + bajaDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');
            // A true answer counts as a closed month and stops the command before the period
            // check.
            if (bitDao.GET_ESTATUS_MES_ENVIO(bitDto)) 
            {
                AddValidationError("No puede aplicar una baja de un mes ya cerrado, modifique la fecha.");
                return false;
            }
            /******************************** PERIODO ***************************************/
            RRE_VigengiaDerechosCierresDao per = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            PRE_VigenciaDerechoCierreDto dtoPer = new PRE_VigenciaDerechoCierreDto();
            // Days 1 to 15 map to period 1 and later days to period 2, so day 15 gives 1 and day
            // 16 gives 2.
            if (bajaDto.dFechaBaja.Value.Day <= 15) dtoPer.iPeriodo = 1; else dtoPer.iPeriodo = 2;
            dtoPer.iMes = bajaDto.dFechaBaja.Value.Month;
            dtoPer.iAnio = bajaDto.dFechaBaja.Value.Year;
            // The query carries bCerrado = true, and any non-null DTO returned below is taken as a
            // closed period that blocks the date.
            dtoPer.bCerrado = true;
            dtoPer = per.GET_EXISTE_PERIODO(dtoPer);
            if (dtoPer != null)
            {
                AddValidationError("No puede aplicar una baja de un período de vigencias ya cerrado.");
                return false;
            }
            else
            {
                result = true;
            }

            return result;
        }

        public int? GetResult()
        {
            return iCerrado;
        }
        
     }
}

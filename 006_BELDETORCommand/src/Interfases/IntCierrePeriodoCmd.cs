/*
 * Closes the previous attendance period in one transaction. It stamps the stored DTO with today's
 * month, year and half-month period and passes it to CIERRA_PERIODO_ANTERIOR, whose result becomes
 * the command's result.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;



namespace BELDETOR.Command.Interfases
{
    public class IntCierrePeriodoCmd : AbstractCmd
    {

        PRE_VigenciaDerechoCierreDto PREVigenciaPeriodoAnteriorDto = new PRE_VigenciaDerechoCierreDto();


        /// <summary>
        /// Método constructor
        /// </summary>
        /// <param name="dto"></param>
        public IntCierrePeriodoCmd(PRE_VigenciaDerechoCierreDto dto)
        {
            PREVigenciaPeriodoAnteriorDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "IntCierrePeriodoCmd";
        }
        /// <summary>
        ///  parámetros enviados  en el comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            return PREVigenciaPeriodoAnteriorDto.ToString();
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
            bool returnStatus = false;

            RRE_VigengiaDerechosCierresDao PREVigenciaPeriodo = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            // Any month, year or period the caller put on the DTO is overwritten here, so the
            // values sent depend only on the date the command runs.
            PREVigenciaPeriodoAnteriorDto.iMes = DateTime.Today.Month;
            PREVigenciaPeriodoAnteriorDto.iAnio = DateTime.Today.Year;
            // Days 1 to 15 give period 1 and days 16 onward give period 2; for example, running on
            // 20 March sends month 3, period 2.
            if (DateTime.Today.Day >15)
            {
                PREVigenciaPeriodoAnteriorDto.iPeriodo = 2;
            }
            else
            {
                PREVigenciaPeriodoAnteriorDto.iPeriodo = 1;
            }

            returnStatus = PREVigenciaPeriodo.CIERRA_PERIODO_ANTERIOR(PREVigenciaPeriodoAnteriorDto);
            return returnStatus;
        }
    }



}

/*
 * Closes the previous validity period. PerformOperation stamps the caller's
 * PRE_VigenciaDerechoCierreDto with today's month, year and half-month period. It then passes the
 * DTO to RRE_VigengiaDerechosCierresDao.CIERRA_PERIODO_ANTERIOR and returns the DAO's result, with
 * IsTransactional returning true.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;

using BELDETOR.Dto;
using BELDETOR.Dto.Administracion;
using BELDETOR.Dto.Administracion.Consultas;
using BELDETOR.Framework.Exceptions;

using BELDETOR.Framework.Util;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao.Administracion;

namespace BELDETOR.Command.Interfases
{
    public class IntCierrePeriodoCmd : AbstractCmd
    {
        private PRE_VigenciaDerechoCierreDto PREVigenciaPeriodoAnteriorDto = new PRE_VigenciaDerechoCierreDto();
        public IntCierrePeriodoCmd(PRE_VigenciaDerechoCierreDto dto)
        {
            PREVigenciaPeriodoAnteriorDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "IntCierrePeriodoCmd";
        }

        protected override string GetArgumentString()
        {
            return this.PREVigenciaPeriodoAnteriorDto.ToString();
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
            bool bResultado = false;

            RRE_VigengiaDerechosCierresDao r = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);

            // Any month, year or period already set on the DTO is overwritten; only its other
            // fields come from the caller.
            PREVigenciaPeriodoAnteriorDto.iMes = DateTime.Today.Month;
            PREVigenciaPeriodoAnteriorDto.iAnio = DateTime.Today.Year;
            // Period 1 covers days 1 to 15 and period 2 covers day 16 onward. A run on the 15th
            // sends 1, and a run on the 16th sends 2; both follow the local DateTime.Today.
            if (DateTime.Today.Day <= 15)
            {
                PREVigenciaPeriodoAnteriorDto.iPeriodo = 1;
            }
            else
            {
                PREVigenciaPeriodoAnteriorDto.iPeriodo = 2;
            }

            bResultado = r.CIERRA_PERIODO_ANTERIOR(PREVigenciaPeriodoAnteriorDto);
            
            return bResultado;
        }

    }
}

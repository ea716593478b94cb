/*
 * Runs the month closing of vigencia de derechos periods. It first asks BitacoraEnviosDao whether
 * the month in vigenciaDto.sMesInfo was already sent; if so, it adds a validation error and stops
 * with false. Otherwise it closes periods through RRE_VigengiaDerechosCierresDao for the month's
 * year and month, then reads that month's closed periods and, when their count is not two, writes
 * a closing log entry and raises bMensaje. All DAOs share the base command's connection and
 * transaction, and the getters are meaningful only after PerformOperation.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dao;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto;

namespace BELDETOR.Command.Sistema
{
    public class SistValidarCierreMesCmd : AbstractCmd
    {
        /// <summary>
        /// Supplies sMesInfo for the sent check and the log entry, and iAnio and iMes for the
        /// closing dto, and is passed whole to SEARCH_PERIODOS_CERRADOS_MES.
        /// </summary>
        private VigenciaDto vigenciaDto;
        private PeriodoVigenteDto periodoVigenteDto = new PeriodoVigenteDto();
        /// <summary>
        /// True only when the closing ran and the month does not show exactly two closed periods;
        /// stays false when the month had already been sent.
        /// </summary>
        private bool bMensaje = false;
        /// <summary>
        /// Null until PeriodosVigenciaAbiertos runs, which never happens on the already-sent path.
        /// </summary>
        private List<PRE_VigenciaDerechoCierreDto> listVigenciaDerechosCierre;

        public SistValidarCierreMesCmd(VigenciaDto dto)
        {
            vigenciaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistValidarCierreMesCmd";
        }

        protected override string GetArgumentString()
        {
            return this.vigenciaDto.ToString();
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
            bool result = false;

            // Checked before any closing call, so an already-sent month leaves the period tables
            // untouched by this command.
            if (this.EstatusMesEnvio())
            {
                this.AddValidationError("No se puede realizar el cierre del mes seleccionado debido a que ya realizó el envío del reporte estadístico.");
                return false;
            }
            else
            {
                #region CIERRE DE VIGENCIA DE DERECHOS
                RRE_VigengiaDerechosCierresDao vigenciasDerechosCierreDao = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
                // primero se realiza el cierreda vigencia de derechos (el proceso actual)
                PRE_VigenciaDerechoCierreDto vigDerechoCierre = new PRE_VigenciaDerechoCierreDto();
                // Convert.ToInt32 turns the dto's iAnio and iMes into ints; a value that cannot be
                // converted throws, and the command fails.
                vigDerechoCierre.iAnio = Convert.ToInt32(vigenciaDto.iAnio);
                vigDerechoCierre.iMes = Convert.ToInt32(vigenciaDto.iMes);
                vigDerechoCierre.iPeriodo = 2;

                // Both calls receive the same dto and run on the same transaction; the value left
                // in result, and returned, is the one from CIERRA_PERIODO_ESPECIFICO.
                result = vigenciasDerechosCierreDao.CIERRA_PERIODO_ANTERIOR(vigDerechoCierre);

                result = vigenciasDerechosCierreDao.CIERRA_PERIODO_ESPECIFICO(vigDerechoCierre);

                #endregion CIERRE DE VIGENCIA DE DERECHOS

                // Runs after both closing calls, so it counts the periods as they stand once this
                // month has been closed in the current transaction.
                if (this.PeriodosVigenciaAbiertos())
                {
                    this.BitacoraCierre();
                    bMensaje = true;
                }

                return result;
            }
        }

        /// <summary>
        /// Returns the DAO's answer directly; only sMesInfo is filled on the query dto, and a true
        /// result blocks the closing.
        /// </summary>
        private bool EstatusMesEnvio()
        {
            bool result = true;
            BitacoraEnviosDao bitEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnviosDto beDto = new BitacoraEnviosDto();
            beDto.sMesInfo = vigenciaDto.sMesInfo;

            result = bitEnviosDao.GET_ESTATUS_MES_ENVIO(beDto);

            return result;
        }
        private bool ObtenerPeriodoVigente()
        {
            bool result = true;

            RRE_VigengiaDerechosCierresDao vigenciasDerechosCierreDao = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            periodoVigenteDto = vigenciasDerechosCierreDao.GET_PERIODO_VIGENTE();

            if (periodoVigenteDto != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        private bool VerificaCierrePeriodo()
        {
            bool result = true;

            SINDODao sindoDao = new SINDODao(this.sqlConnection, this.sqlTransaction);
            VigenciaDto vigencia = new VigenciaDto();
            vigencia = vigenciaDto;
            vigencia.iOpcion = 4; 

            vigencia.iMes = Convert.ToInt32(periodoVigenteDto.iAnio.ToString() + periodoVigenteDto.iMes.ToString().PadLeft(2, '0'));
            vigencia.iPeriodo = 2; //cierre del periodo.
            result = sindoDao.GET_VERIFICA_VIGENCIA_INSCRITOS_4(vigencia);
            return result;
        }


        /// <summary>
        /// Stores the closed-period list for GetResultPeriodosVigenciaAbiertos and returns true
        /// whenever its count differs from two: one row gives 2 - 1 = 1 and true, two rows give 0
        /// and false, three rows give -1 and true.
        /// </summary>
        private bool PeriodosVigenciaAbiertos()
        {
            bool result = true;
            RRE_VigengiaDerechosCierresDao vigenciasDerCierre = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
            listVigenciaDerechosCierre = vigenciasDerCierre.SEARCH_PERIODOS_CERRADOS_MES(vigenciaDto);

            if ((2 - listVigenciaDerechosCierre.Count) != 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }


        /// <summary>
        /// Inserts a log row for vigenciaDto.sMesInfo with bEstatus false and returns the DAO's
        /// result.
        /// </summary>
        private bool BitacoraCierre()
        {
            bool result = false;
            BitacoraCierreDao bitCierre = new BitacoraCierreDao(this.sqlConnection, this.sqlTransaction);
            BitacoraCierreDto bitCierreDto = new BitacoraCierreDto();

            bitCierreDto.sMesCierre = vigenciaDto.sMesInfo;
            bitCierreDto.bEstatus = false;
            result = bitCierre.INSERT_BITACORA_CIERRE_MES(bitCierreDto);
            return result;
        }


        private long BitacoraCierreCount()
        {
            long result = 0;
            BitacoraCierreDao bitCierre = new BitacoraCierreDao(this.sqlConnection, this.sqlTransaction);
            result = bitCierre.COUNT_ROWS_BITACORA_CIERRE();
            return result;
        }


        public bool GetResultMensaje()
        {
            return this.bMensaje;
        }

        /// <summary>
        /// Returns the rows read by PeriodosVigenciaAbiertos, or null when the month had already
        /// been sent.
        /// </summary>
        public List<PRE_VigenciaDerechoCierreDto> GetResultPeriodosVigenciaAbiertos()
        {
            return this.listVigenciaDerechosCierre;
        }
    }
}

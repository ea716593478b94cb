/*
 * Records a report generation and gathers the data the report needs, all in one transaction with
 * the encryption key open. PerformOperation updates the log row when GET_FECHA_GENERACION finds
 * one and inserts a row otherwise. ObtenerDatos then builds a UnidadExtendedDto with the
 * delegation and locality descriptions, and ObtienePrimerVigenciaUltimaVigencia loads the first
 * and last validity dates for the given period. The log write's result decides commit or rollback.
 * The lookups run afterwards in the same transaction, so an exception in them rolls the write
 * back.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dao.Reportes;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesReporteVigenciaCmd : AbstractCmd
    {
        /// <summary>
        /// These fields start as new objects, so the getters return empty objects rather than null
        /// if Execute fails early.
        /// </summary>
        private UnidadExtendedDto unidadExtendedDto = new UnidadExtendedDto();
        private BitacoraGeneraReporteDto bitacoraGeneraReporteDto = new BitacoraGeneraReporteDto();
        private UnidadDto unidadDto = new UnidadDto();
        private PRE_VigenciaDerechoCierreDto rre_VigenciaDerechoCierreDto = new PRE_VigenciaDerechoCierreDto();
        PRE_VigenciaDerechoCierreDto dtoPeriodo = new PRE_VigenciaDerechoCierreDto();

        public WebServicesReporteVigenciaCmd(BitacoraGeneraReporteDto dto,UnidadDto dtoUni, PRE_VigenciaDerechoCierreDto dtoperiodo)
            : base()
        {
            this.bitacoraGeneraReporteDto = dto;
            this.unidadDto = dtoUni;

            this.dtoPeriodo = dtoperiodo;
            this.bIsEncrypted = true;
        }


        protected override String GetName()
        {
            return "WebServicesReporteVigenciaCmd";
        }

        protected override String GetArgumentString()
        {
            return "";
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
            Boolean bSuccess = false;
            BitacoraGeneraReporteDao bitacoraGeneraReporteDao = new BitacoraGeneraReporteDao(sqlConnection, sqlTransaction);
            BitacoraGeneraReporteDto result = bitacoraGeneraReporteDao.GET_FECHA_GENERACION(bitacoraGeneraReporteDto);
            if (result != null)
            {
                bSuccess = bitacoraGeneraReporteDao.UPDATE_BITACORA_GENERAR_REPORTE(bitacoraGeneraReporteDto);
            }else
            {
                bSuccess = bitacoraGeneraReporteDao.INSERT_BITACORA_GENERAR_REPORTE(bitacoraGeneraReporteDto);
            }
            // The dto passed in is replaced: GetResult returns the row found before the write, or
            // null when a new row was inserted.
            bitacoraGeneraReporteDto = result;
            ObtenerDatos();
            ObtienePrimerVigenciaUltimaVigencia();


            return bSuccess;
        }//Fin Peform

        public BitacoraGeneraReporteDto GetResult()
        {
            return bitacoraGeneraReporteDto;
        }

        public void ObtenerDatos()
        {
            UnidadDao unidaddao = new UnidadDao(sqlConnection, sqlTransaction);
            UnidadDto unidaddto = new UnidadDto();
            // Looks up the unit given to the constructor. The delegation and locality keys below
            // also come from that input dto, not from the DAO result.
            unidadExtendedDto = new UnidadExtendedDto(unidaddao.GET_VARIABLES_INFO(unidadDto));

            DelegacionDao delegaciondao = new DelegacionDao(sqlConnection, sqlTransaction);
            DelegacionDto delegaciondto = new DelegacionDto();
            delegaciondto.sCveDelegacion = unidadDto.sCveDelegacion;
            // A null from GET_DELEGACION or GET_LOCALIDAD would throw on the next line and roll
            // back the whole transaction.
            delegaciondto = delegaciondao.GET_DELEGACION(delegaciondto);
            unidadExtendedDto.sDescripcionDelegacin = delegaciondto.sDescripcion;

            LocalidadDao localidaddao = new LocalidadDao(sqlConnection, sqlTransaction);
            LocalidadDto localidaddto = new LocalidadDto();
            localidaddto.sCveDelegacion = unidadDto.sCveDelegacion;
            localidaddto.sCveLocalidad = unidadDto.sCveLocalidad;
            localidaddto = localidaddao.GET_LOCALIDAD(localidaddto);
            unidadExtendedDto.sDescripcionLocalidad = localidaddto.sDescripcion;
        }

        public UnidadExtendedDto GetUnidad()
        {
            return unidadExtendedDto;
        }

        private void ObtienePrimerVigenciaUltimaVigencia()
        {
            RRE_VigengiaDerechosCierresDao rre_vigendcia_dao =new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            rre_VigenciaDerechoCierreDto = rre_vigendcia_dao.GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA(dtoPeriodo);
            // When no row is found, both dates default to the current time, so the getter does not
            // return null once this method has run.
            if(rre_VigenciaDerechoCierreDto == null)
            {
                rre_VigenciaDerechoCierreDto = new PRE_VigenciaDerechoCierreDto();
                rre_VigenciaDerechoCierreDto.dFechaInicio = DateTime.Now;
                rre_VigenciaDerechoCierreDto.dFechaFin = DateTime.Now;
            }
            else
            {
                // Each date equal to DateTime.MinValue is replaced with the current time on its
                // own.
                if (rre_VigenciaDerechoCierreDto.dFechaInicio == DateTime.MinValue)
                {
                    rre_VigenciaDerechoCierreDto.dFechaInicio = DateTime.Now;
                }
                if (rre_VigenciaDerechoCierreDto.dFechaFin == DateTime.MinValue)
                {
                    rre_VigenciaDerechoCierreDto.dFechaFin = DateTime.Now;
                }
            }
        }

        public PRE_VigenciaDerechoCierreDto GetPrimerVigenciaUltimaVigencia()
        {
            return rre_VigenciaDerechoCierreDto;
        }
    }//Fin del commando


}

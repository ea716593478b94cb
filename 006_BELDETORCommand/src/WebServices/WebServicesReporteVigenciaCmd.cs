/*
 * Writes a report-generation log entry and gathers the data a report needs, all inside one owned
 * transaction with the encryption key open. PerformOperation first looks for an existing entry and
 * updates it if found or inserts a new one; the result of that write decides commit or rollback.
 * It then loads unit details enriched with delegation and locality descriptions, plus the record
 * from GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA. Callers read these afterwards through GetUnidad
 * and GetPrimerVigenciaUltimaVigencia.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dao;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesReporteVigenciaCmd : AbstractCmd
    {
        /// <summary>
        /// Fields start as empty instances, so the getters return objects even before Execute.
        /// </summary>
        UnidadExtendedDto unidadExtendedDto = new UnidadExtendedDto();
        BitacoraGeneraReporteDto bitacoraGeneraReporteDto = new BitacoraGeneraReporteDto();
        UnidadDto unidadDto = new UnidadDto();
        PRE_VigenciaDerechoCierreDto rre_VigenciaDerechoCierreDto=new PRE_VigenciaDerechoCierreDto();

        public WebServicesReporteVigenciaCmd(BitacoraGeneraReporteDto dto, UnidadDto dtoUni)
        {
            bitacoraGeneraReporteDto = dto;
            unidadDto = dtoUni;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesReporteVigenciaCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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
            bool operationResult = false;
            
            BitacoraGeneraReporteDao oDao = new BitacoraGeneraReporteDao(sqlConnection, sqlTransaction);
            // Looks for an existing log entry to choose between update and insert.
            BitacoraGeneraReporteDto tmpBitacoraGeneraReporteDto = oDao.GET_FECHA_GENERACION(bitacoraGeneraReporteDto);

            if (tmpBitacoraGeneraReporteDto != null )
            {
                // An existing entry is updated; the boolean result decides whether Execute
                // commits.
                operationResult = oDao.UPDATE_BITACORA_GENERAR_REPORTE(bitacoraGeneraReporteDto);
            }
            else
            {
                operationResult = oDao.INSERT_BITACORA_GENERAR_REPORTE(bitacoraGeneraReporteDto);
            }
            // GetResult therefore returns the entry found before the write, or null when a new one
            // was inserted, not the DTO that was written.
            bitacoraGeneraReporteDto = tmpBitacoraGeneraReporteDto;
            
            // These lookups run after the write in the same transaction. bCleanRollback is set
            // only after PerformOperation returns, so an exception here also rolls the write back.
            ObtenerDatos();
            ObtienePrimerVigenciaUltimaVigencia();

            return operationResult;
        }

        public BitacoraGeneraReporteDto GetResult()
        {
            return bitacoraGeneraReporteDto;
        }

        /// <summary>
        /// Uses the connection and transaction that Execute set up, so it is meant to run inside
        /// PerformOperation. Delegation and locality are looked up by keys from the input
        /// unidadDto, not from the fetched unit.
        /// </summary>
        public void ObtenerDatos()
        {
            UnidadDao daoUnidad = new UnidadDao(sqlConnection, sqlTransaction);
            UnidadDto dtoUnidad = new UnidadDto();
            unidadExtendedDto = new UnidadExtendedDto(daoUnidad.GET_VARIABLES_INFO(unidadDto));
            DelegacionDao dao = new DelegacionDao(sqlConnection, sqlTransaction);
            DelegacionDto dto = new DelegacionDto();
            dto.sCveDelegacion = unidadDto.sCveDelegacion;
            dto = dao.GET_DELEGACION(dto);
            // A null delegation or locality result makes the description read throw. Execute
            // records that as a general error and rolls back.
            unidadExtendedDto.sDescripcionDelegacin = dto.sDescripcion;
            LocalidadDao daoLocalidad = new LocalidadDao(sqlConnection, sqlTransaction);
            LocalidadDto dtoLocalidad = new LocalidadDto();
            dtoLocalidad.sCveDelegacion = unidadDto.sCveDelegacion;
            dtoLocalidad.sCveLocalidad = unidadDto.sCveLocalidad;
            dtoLocalidad = daoLocalidad.GET_LOCALIDAD(dtoLocalidad);
            unidadExtendedDto.sDescripcionLocalidad = dtoLocalidad.sDescripcion;
        }

        public UnidadExtendedDto GetUnidad()
        {
            return unidadExtendedDto;
        }

        /// <summary>
        /// Its result is independent of the unit and the log entry, since the DAO call takes no
        /// input.
        /// </summary>
        private void ObtienePrimerVigenciaUltimaVigencia()
        {
            RRE_VigengiaDerechosCierresDao oDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            rre_VigenciaDerechoCierreDto = oDao.GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA();
        }


        public PRE_VigenciaDerechoCierreDto GetPrimerVigenciaUltimaVigencia()
        {
            return rre_VigenciaDerechoCierreDto;
        }
    }
}

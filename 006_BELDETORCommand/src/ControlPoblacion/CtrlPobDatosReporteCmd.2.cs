using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.WebServices;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion
{
    /// <summary>
    /// Clase CtrlPobDatosReporteCmd.
    /// </summary>
    public class CtrlPobDatosReporteCmd : AbstractCmd
    {
        ReporteEstadisticoDto reporteEstadisticoDto = new ReporteEstadisticoDto();
        List<DatosReporteDto> listDatosReporteDto = new List<DatosReporteDto>();

        /// <summary>
        /// Método Constructor de CtrlPobDatosReporteCmd.
        /// </summary>
        /// <param name="dto">Parámetros de CtrlPobDatosReporteCmd.</param>    
        public CtrlPobDatosReporteCmd(ReporteEstadisticoDto dto)
        {
            this.reporteEstadisticoDto = dto;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene Nombre de CtrlPobDatosReporteCmd.
        /// </summary>
        /// <returns>Retorna el nombre de CtrlPobDatosReporteCmd.</returns>        
        protected override string GetName()
        {
            return "CtrlPobDatosReporteCmd";
        }

        /// <summary>
        /// Obtiene argumentos de CtrlPobDatosReporteCmd.
        /// </summary>
        /// <returns>Retorna los argumentos de CtrlPobDatosReporteCmd.</returns>        
        protected override string GetArgumentString()
        {
            return this.reporteEstadisticoDto.ToString();
        }

        /// <summary>
        /// Obtiene si es transaccional CtrlPobDatosReporteCmd.
        /// </summary>
        /// <returns>Regresa falso para indicar que no es transaccional.</returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida las entradas de CtrlPobDatosReporteCmd.
        /// </summary>
        /// <returns>Retorna falso, si se produce un error.</returns>        
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación de CtrlPobDatosReporteCmd.
        /// </summary>
        /// <returns>Retorna si fue exitosa o no.</returns>       
        protected override bool PerformOperation()
        {
            bool results = false;
            // DatosRecogeDatos always returns true, so this command only fails when the DAO
            // throws.
            if (DatosRecogeDatos())
            {
                results = true;
            }
            return results;
        }

        /// <summary>
        /// Método que agregaDatosRecoge.
        /// </summary>
        /// <returns>Retorna agregaDatosRecoge.</returns>        
        private bool DatosRecogeDatos()
        {
            bool results = false;
            ReporteDao reporteDao = new ReporteDao(sqlConnection, sqlTransaction);
            // Whatever the DAO returns replaces the empty list, including null if the DAO returns
            // it.
            listDatosReporteDto = reporteDao.SEARCH_RECOGE_DATOS_REPORTE(reporteEstadisticoDto);
            // Success is set without checking the result, so an empty report list still counts as
            // success.
            results = true;
            return results;
        }

        /// <summary>
        /// Obtiene las reportes de recoge datos.
        /// </summary>
        /// <returns>Retorna reportes de recoge datos.</returns>       
        public List<DatosReporteDto> GetRecogeDatos()
        {
            return this.listDatosReporteDto;
        }
    }
}

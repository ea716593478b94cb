/*
 * Extends the medical exam record with a request folio, a report date range, and the minor's name,
 * request date and status. ToString appends only the folio and the two report dates after the base
 * text, so the name, request date and status never appear in it.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    public class ExamenMedicoExtendedDto : ExamenMedicoDto
    {
        
        public ExamenMedicoExtendedDto()
        {
        }

        /// <summary>
        /// Uses the parameterless base constructor and sets only the folio; every other added
        /// property keeps its default.
        /// </summary>
        public ExamenMedicoExtendedDto(string sFolioSol)
        {
            this.sFolioSol = sFolioSol;
        }
            
        /// <summary>
        /// Besides the base copy, only sFolioSol is copied here. The five other auto-properties
        /// keep their defaults in the new instance.
        /// </summary>
        public ExamenMedicoExtendedDto(ExamenMedicoExtendedDto dto)
            : base(dto)
        {
            this.sFolioSol = dto.sFolioSol;
        }
        public string sFolioSol { get; set; }
        public DateTime FechaInicioRptRevaloracion { get; set; }
        public DateTime FechaFinRptRevaloracion { get; set; }
        public String NombreDelMenor { get; set; }
        public DateTime FechaTramiteSolicitud { get; set; }
        public String EstatusSolicitud { get; set; }

        public override string ToString()
        {
            String sSalida = "";
            sSalida = sSalida + base.ToString();
            sSalida = sSalida + this.sFolioSol + "|";
            sSalida = sSalida + this.FechaInicioRptRevaloracion.ToString() + "|";
            sSalida = sSalida + this.FechaFinRptRevaloracion.ToString() + "|";
            return sSalida;
        }
    }
}

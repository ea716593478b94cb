/*
 * Describes one scheduled record tied to a request both by Anio and Folio and by the loaded
 * SolicitudExtendedDto. It also carries the Baja date, a reason key with its MotivoBajaDto, a
 * nullable capture flag with its optional time, and an Enviar flag.
 */
using BELDETOR.Dto.Inscripcion;
using System;

namespace BELDETOR.Dto.EncBajas
{
    public class EncBajaProgramacionDto
    {
        public int Id { get; set; }
        public short Anio { get; set; }
        public decimal Folio { get; set; }
        public SolicitudExtendedDto Solicitud { get; set; }
        public DateTime Baja { get; set; }
        public string CveMotivoBaja { get; set; }
        public MotivoBajaDto MotivoBaja { get; set; }
        public bool? CapturadaDirectora { get; set; }
        public DateTime? CapturaDirectora { get; set; }
        public bool Enviar { get; set; }
        public string Vencimiento { get; set; }
    }
}

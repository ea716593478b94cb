/*
 * Holds a note for a child: a month string, the child's CURP, a date and free-text observations.
 * It has empty, positional and copy constructors, and ToString appends each value and a pipe after
 * the base text.
 */
using System;
namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class JustificacionDtoSync : BaseDto
    {
        public String sMesIngreso { get; set; }
        public String sCURPNino { get; set; }
        public DateTime dFecha { get; set; }
        public String sObservaciones { get; set; }

        public JustificacionDtoSync ()
        {}

        public JustificacionDtoSync (
           String MesIngreso, 
           String CURPNino, 
           DateTime Fecha,
           String Observaciones)
        {
            sMesIngreso = MesIngreso;
	        sCURPNino = CURPNino;
	        dFecha = Fecha;
	        sObservaciones = Observaciones;
        }
        
        public JustificacionDtoSync (JustificacionDtoSync dto)
        {
            sMesIngreso = dto.sMesIngreso;
	        sCURPNino = dto.sCURPNino;
	        dFecha = dto.dFecha;
	        sObservaciones = dto.sObservaciones;
        }
        
        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += sMesIngreso + "|";
            sClass += sCURPNino + "|";
            // Unlike the other types here, this writes the full DateTime.ToString, time included,
            // in the current culture's format.
            sClass += dFecha.ToString() + "|";
            sClass += sObservaciones + "|";
            return sClass;
        }
    }
}

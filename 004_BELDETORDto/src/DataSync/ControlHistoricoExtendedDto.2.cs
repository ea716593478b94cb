/*
 * Extends the historical control record with one message string. The copy constructor copies the
 * message after the base copy, and ToString adds it as the last pipe-terminated field after the
 * base text.
 */
using System;

namespace BELDETOR.Dto.DataSync
{
    public class ControlHistoricoExtendedDto : ControlHistoricoDto
    {
        private string smensaje = "";

        public ControlHistoricoExtendedDto()
	    {}
	
	    public ControlHistoricoExtendedDto(ControlHistoricoExtendedDto dto):base(dto)
	    {
            this.smensaje = dto.smensaje;
	    }

    public String sMensaje
    {
        get { return smensaje; }
        set { this.smensaje = value; }
    }
    public override string ToString()
        {
            String sSalida = "";
            sSalida = sSalida + base.ToString();
            sSalida = sSalida + this.sMensaje + "|";
            return sSalida;
        }
    }
}

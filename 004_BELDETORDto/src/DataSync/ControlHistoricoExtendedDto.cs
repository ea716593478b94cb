using System;

namespace BELDETOR.Dto.DataSync
{
    public class ControlHistoricoExtendedDto : ControlHistoricoDto
    {
        private String smensaje = "";

        public ControlHistoricoExtendedDto() { }

        public ControlHistoricoExtendedDto(ControlHistoricoExtendedDto dto)
            : base(dto)
        {
            this.smensaje = dto.smensaje;
        }

        public String sMensaje
        {
            get { return smensaje; }
            set { smensaje = value; }
        }

        /// <summary>
        /// The base has no override, so this yields the runtime type name with no separator:
        /// "BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto" + message + "|".
        /// </summary>
        public override string ToString()
        {
            String cadena = "";

            cadena += base.ToString();
            cadena += this.sMensaje + "|";
            return cadena;
        }
    }
}

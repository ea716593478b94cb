/*
 * Holds a description and a 32-bit key with empty, value and copy constructors and plain
 * accessors, and serialises them description first as pipe-terminated text.
 */
using System;

namespace BELDETOR.Dto
{
    public class TipoPersonaDto : AbstractDto
    {
        private System.String sdescripcion = "";
        private System.Int32 icveTipoPersona = 0;

        public TipoPersonaDto()
        {
        }

        /// <summary>
        /// Parameter order is description first, then key, the reverse of
        /// TipoDocumentoCurricularDto and TipoVacunaDto, so positional callers must follow it.
        /// </summary>
        public TipoPersonaDto(
            System.String sdescripcion,
            System.Int32 icveTipoPersona)
        {
            this.sdescripcion = sdescripcion;
            this.icveTipoPersona = icveTipoPersona;
        }

        public TipoPersonaDto(TipoPersonaDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.icveTipoPersona = dto.icveTipoPersona;
        }

        public System.String sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public System.Int32 iCveTipoPersona
        {
            set { icveTipoPersona = value; }
            get { return icveTipoPersona; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            // Output order matches the fields, e.g. description "Alumno" and key 1 append
            // "Alumno|1|".
            sText += sDescripcion + '|';
            sText += iCveTipoPersona.ToString() + '|';
            return sText;
        }

    }
}

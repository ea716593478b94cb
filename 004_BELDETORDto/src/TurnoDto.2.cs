/*
 * Holds a description and a string key with empty, value and copy constructors, and writes both as
 * pipe-terminated text after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class TurnoDto : AbstractDto
    {
        private System.String sdescripcion="";
        private System.String scveTurno="";

        public TurnoDto()
        {
        }

        /// <summary>
        /// Description comes before key in the parameter list; swapping them still compiles because
        /// both are strings, so positional calls need care.
        /// </summary>
        public TurnoDto(
            System.String sdescripcion,
            System.String scveTurno)
        {
            this.sdescripcion = sdescripcion;
            this.scveTurno = scveTurno;
        }

        public TurnoDto(TurnoDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.scveTurno = dto.scveTurno;
        }

        public System.String sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public System.String sCveTurno
        {
            set { scveTurno = value; }
            get { return scveTurno; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            // Example: "Matutino" with key "M" appends "Matutino|M|".
            sText += sDescripcion + '|';
            sText += sCveTurno + '|';
            return sText;
        }


    }
}

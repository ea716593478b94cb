/*
 * Holds a description and a string key as an AbstractDto. The two-argument constructor takes the
 * description first, then the key.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
    public class TurnoDto : AbstractDto
    {

        string sdescripcion = "";
        string scveTurno = "";

        public TurnoDto() { }

        public TurnoDto(string sdescripcion, string scveTurno)
        {
            this.sdescripcion = sdescripcion;
            this.scveTurno = scveTurno;

        }

        public TurnoDto(TurnoDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.scveTurno = dto.scveTurno;

        }

        public string sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public string sCveTurno
        {
            set { scveTurno = value; }
            get { return scveTurno; }
        }

        /// <summary>
        /// Writes the description before the key, so ("A", "M") gives base + "A|M|".
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += this.sDescripcion + "|";
            S += this.sCveTurno + "|";

            return S;
        }
    }
}

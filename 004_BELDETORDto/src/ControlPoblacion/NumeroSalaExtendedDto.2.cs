/*
 * Adds a room key, unit key, delegation key, capacity and month to NumeroSalaDto. It offers a copy
 * constructor that copies the base part first, and a ToString that appends these values after the
 * base text, each closed by '|'.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    public class NumeroSalaExtendedDto : NumeroSalaDto
    {
        private string scvenumerosala = "";
        private string scvenumerounidad = "";
        private string scvedelegacion = "";
        /// <summary>
        /// These two are plain ints, not nullable, and this class adds no null-reset of its own.
        /// They stay at 0 or at whatever value was last set.
        /// </summary>
        private int icapacidad = 0;
        private int imes = 0;

        public NumeroSalaExtendedDto() { }

        /// <summary>
        /// The base copy constructor runs before the five added fields are assigned from dto.
        /// </summary>
        public NumeroSalaExtendedDto(NumeroSalaExtendedDto dto) : base(dto)
        {
            this.scvenumerosala = dto.scvenumerosala;
            this.scvenumerounidad = dto.scvenumerounidad;
            this.scvedelegacion = dto.scvedelegacion;
            this.icapacidad = dto.icapacidad;
            this.imes = dto.imes;
        }

        public string sCveNumeroSalaS { get { return scvenumerosala; } set { scvenumerosala = value; } }
        public string sCveNumeroUnidad { get { return scvenumerounidad; } set { scvenumerounidad = value; } }
        public string sCveDelegacion { get { return scvedelegacion; } set { scvedelegacion = value; } }
        public int iCapacidad { get { return icapacidad; } set { icapacidad = value; } }
        public int iMes { get { return imes; } set { imes = value; } }

        /// <summary>
        /// With defaults the numeric tail is "0|0|"; values print with the current culture's
        /// integer formatting.
        /// </summary>
        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.sCveNumeroSala + "|";
            sTxt += this.sCveNumeroUnidad + "|";
            sTxt += this.sCveDelegacion + "|";
            sTxt += this.iCapacidad.ToString() + "|";
            sTxt += this.iMes.ToString() + "|";
            return sTxt;
        }
    }
}

/*
 * Adds a delegation key, a unit number key and a consulted month to the child-disability record in
 * DiscapacidadesNinoDto. It layers copy, pipe-delimited ToString and null-reset behaviour on top
 * of the base class's own versions.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    public class DiscapacidadNinoExtendedDto : DiscapacidadesNinoDto
    {
        private string scvedelegacion = "";
        private string scvenumerounidad = "";
        private string smesconsulta = "";

        public DiscapacidadNinoExtendedDto() { }

        /// <summary>
        /// DiscapacidadesNinoDto's copy constructor fills the base fields; only the three added
        /// strings are assigned here.
        /// </summary>
        public DiscapacidadNinoExtendedDto(DiscapacidadNinoExtendedDto dto)
            : base(dto)
        {
            this.scvedelegacion = dto.scvedelegacion;
            this.scvenumerounidad = dto.scvenumerounidad;
            this.smesconsulta = dto.smesconsulta;
        }

        public string sCveDelegacion { get { return scvedelegacion; } set { scvedelegacion = value; } }
        public string sCveNumeroUnidad { get { return scvenumerounidad; } set { scvenumerounidad = value; } }
        public string sMesConsulta { get { return smesconsulta; } set { smesconsulta = value; } }

        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.sCveDelegacion + "|";
            sTxt += this.sCveNumeroUnidad + "|";
            sTxt += this.sMesConsulta + "|";
            return sTxt;
        }

        /// <summary>
        /// Clears the three added strings before the base part is reset; ToString then renders
        /// "|||" for them.
        /// </summary>
        public override void StartNullDto()
        {
            sCveDelegacion = null;
            sCveNumeroUnidad = null;
            sMesConsulta = null;
            base.StartNullDto();
        }
    }
}

namespace BELDETOR.Dto.Sistema
{
    using System;

    /// <summary>
    /// Clase extendida para la DTO EvDTipoEvaluacion
    /// </summary>
    public class EvDTipoEvaluacionExtendedDto : EvDTipoEvaluacionDto
    {
        /// <summary>
        /// Extra display fields for an evaluation row. The strings start as "" and year and month
        /// start as 0, not null.
        /// </summary>
        private string scurpNino = "";

        private string snombreMenor = "";

        private string sdescSala = "";

        private System.Nullable<int> ianio = new System.Nullable<int>(0);

        private System.Nullable<int> imes = new System.Nullable<int>(0);

        private string sfecha = "";

        private string scvenumerosala = "";

        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public EvDTipoEvaluacionExtendedDto()
        { }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public EvDTipoEvaluacionExtendedDto(EvDTipoEvaluacionExtendedDto dto)
            : base(dto)
        {
            // The base constructor has already copied the evaluation fields. These lines copy only
            // the extra ones, so a field added to this class must also be added here, or the copy
            // keeps its default.
            this.scurpNino = dto.scurpNino;
            this.snombreMenor = dto.snombreMenor;
            this.sdescSala = dto.sdescSala;
            this.ianio = dto.ianio;
            this.imes = dto.imes;
            this.sfecha = dto.sfecha;
            this.scvenumerosala = dto.scvenumerosala;
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCURPNino
        /// </summary>
        public string sCURPNino
        {
            get { return scurpNino; }
            set { this.scurpNino = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sNombreMenor
        /// </summary>
        public string sNombreMenor
        {
            get { return snombreMenor; }
            set { this.snombreMenor = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescSala
        /// </summary>
        public string sDescSala
        {
            get { return sdescSala; }
            set { this.sdescSala = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iAnio
        /// </summary>
        public System.Nullable<int> iAnio
        {
            get { return ianio; }
            set { this.ianio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iMes
        /// </summary>
        public System.Nullable<int> iMes
        {
            get { return imes; }
            set { this.imes = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sFecha
        /// </summary>
        public string sFecha
        {
            get { return sfecha; }
            set { this.sfecha = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveNumeroSala
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { this.scvenumerosala = value; }
        }

        //METODOS
        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override string ToString()
        {
            string result = "";
            // The base values come first and the extra ones after. The text of this class
            // therefore always begins with the full EvDTipoEvaluacionDto text. For example, iAnio
            // null and iMes 3 print as "|3|".
            result += base.ToString();
            result += this.sCURPNino + "|";
            result += this.sNombreMenor + "|";
            result += this.sDescSala + "|";
            result += this.iAnio + "|";
            result += this.iMes + "|";
            result += this.sFecha + "|";
            result += this.sCveNumeroSala + "|";
            return result;
        }

        /// <summary>
        /// Establece codicion por default de null a todas la propiedades complejas
        /// </summary>
        public override void StartNullDto()
        {
            // Clears the extra fields before the base ones. After the call, every field at both
            // levels is null.
            this.sCURPNino = null;
            this.sNombreMenor = null;
            this.sDescSala = null;
            this.iAnio = null;
            this.iMes = null;
            this.sFecha = null;
            this.sCveNumeroSala = null;

            // Without this call the evaluation fields would keep their values.
            base.StartNullDto();
        }
    }
}

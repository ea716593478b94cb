namespace BELDETOR.Dto
{
    using System;

    /// <summary>
    /// La clase Dosis (Vacunas) implementa la clase abstracta AbstractDto.
    /// </summary>
    public class VacunaDto : AbstractDto
    {
        #region Atributos

        private string scveVacuna = "";

        private string sdescripcion = "";

        /// <summary>
        /// A plain int, not a Nullable, so it starts at 0 and can never be null. iOrden, by
        /// contrast, is Nullable.
        /// </summary>
        private int icveTipoVacuna = 0;

        private System.Nullable<int> iorden = new System.Nullable<int>(0);

        private string senfermedad = "";

        /// <summary>
        /// Starts as false. As a bool it cannot be null.
        /// </summary>
        private bool bestatus = false;

        #endregion Atributos

        #region Constructores

        /// <summary>
        /// Constructor de la clase vacío.
        /// </summary>
        public VacunaDto()
        {
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="scveVacuna"></param>
        /// <param name="sdescripcion"></param>
        /// <param name="icveTipoVacuna"></param>
        /// <param name="iorden"></param>
        /// <param name="senfermedad"></param>
        /// <param name="bestatus"></param>
        public VacunaDto(
            string scveVacuna, 
            string sdescripcion, 
            int icveTipoVacuna,
            int iorden, 
            string senfermedad,
            bool bestatus)
        {
            this.scveVacuna = scveVacuna;
            this.sdescripcion = sdescripcion;
            this.icveTipoVacuna = icveTipoVacuna;
            // The order is wrapped, so it is never null straight after this constructor.
            this.iorden = new System.Nullable<int>(iorden);
            this.senfermedad = senfermedad;
            this.bestatus = bestatus;
        }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public VacunaDto(VacunaDto dto)
        {
            // Copies all six fields. Strings are immutable and the rest are value types, so the
            // copy is independent of the source.
            this.scveVacuna = dto.scveVacuna;
            this.sdescripcion = dto.sdescripcion;
            this.icveTipoVacuna = dto.icveTipoVacuna;
            this.iorden = dto.iorden;
            this.senfermedad = dto.senfermedad;
            this.bestatus = dto.bestatus;
        }

        #endregion Constructores

        #region Propiedades

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveVacuna
        /// </summary>
        public string sCveVacuna
        {
            get { return scveVacuna; }
            set { this.scveVacuna = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescripcion
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad icveTipoVacuna
        /// </summary>
        public int iCveTipoVacuna
        {
            get { return this.icveTipoVacuna; }
            set { this.icveTipoVacuna = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iOrden
        /// </summary>
        public System.Nullable<int> iOrden
        {
            get { return iorden; }
            set { this.iorden = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sEnfermedad
        /// </summary>
        public string sEnfermedad
        {
            get { return senfermedad; }
            set { this.senfermedad = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad bEstatus
        /// </summary>
        public bool bEstatus
        {
            get { return bestatus; }
            set { this.bestatus = value; }
        }

        #endregion Propiedades

        #region Metodos

        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override String ToString()
        {
            String result = "";

            // For example, "V1", "Desc", type 2, order 1, "Enf" and active give
            // "V1|Desc|2|1|Enf|True|" after the base text. A null order prints as an empty slot.
            result += base.ToString();
            result += this.sCveVacuna + "|";
            result += this.sDescripcion + "|";
            result += this.iCveTipoVacuna.ToString() + "|";
            result += this.iOrden.ToString() + "|";
            result += this.sEnfermedad + "|";
            result += this.bEstatus.ToString() + "|";

            return result;
        }

        /// <summary>
        /// Pone en null todas las propiedades del dto
        /// </summary>
        public override void StartNullDto()
        {
            // Only the four string or Nullable fields become null. iCveTipoVacuna and bEstatus are
            // value types and keep their values. It does not call base.StartNullDto.
            this.sCveVacuna = null;
            this.sDescripcion = null;
            this.iOrden = null;
            this.sEnfermedad = null;
        }

        #endregion Metodos
    }
}

using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Dose record with vaccine key, dose key, months and scheme key. It defines no ToString of its
    /// own.
    /// </summary>
    public class DosisDto : AbstractDto
    {
        #region Atributos

        private string scveVacuna = "";

        private string scveDosis = "";

        /// <summary>
        /// Starts at 0, not null. A short holds at most 32767.
        /// </summary>
        private System.Nullable<short> simeses = new System.Nullable<short>(0);

        private System.Nullable<int> icveEsquemaVacunacion = new System.Nullable<int>(0);

        #endregion Atributos

        #region Constructores

        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public DosisDto()
        { }


        /// <summary>
        /// Constructor de la clase
        /// </summary>
        public DosisDto(string cveVacuna, string cveDosis, short meses, int cveEsquemaVacunacion)
        {            
            // Goes through the properties. They only assign, so this is the same as setting the
            // fields.
            this.sCveVacuna = cveVacuna;
            this.sCveDosis = cveDosis;
            // Wrapping means months and scheme key are never null after this constructor, even
            // when they are 0.
            this.siMeses = new System.Nullable<short>(meses);
            this.iCveEsquemaVacunacion = new System.Nullable<int>(cveEsquemaVacunacion);
        }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public DosisDto(DosisDto dto)
        {
            // Copies the source values. Strings are immutable and Nullable is a value type, so the
            // copy is independent.
            this.sCveVacuna = dto.sCveVacuna;
            this.sCveDosis = dto.sCveDosis;
            this.siMeses = dto.siMeses;
            this.iCveEsquemaVacunacion = dto.iCveEsquemaVacunacion;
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
        /// Propiedad compleja setter y getter de la propiedad sCveDosis
        /// </summary>
        public string sCveDosis
        {
            get { return scveDosis; }
            set { this.scveDosis = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad siMeses
        /// </summary>
        public System.Nullable<short>  siMeses
        {
            get { return simeses; }
            set { this.simeses = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iCveEsquemaVacunacion
        /// </summary>
        public System.Nullable<int> iCveEsquemaVacunacion
        {
            get { return icveEsquemaVacunacion; }
            set { this.icveEsquemaVacunacion = value; }
        }

        #endregion Propiedades


        /// <summary>
        /// Pone en null todas las propiedades del dto
        /// </summary>
        public override void StartNullDto()
        {
            // Clears all four fields. It does not call base.StartNullDto.
            this.sCveVacuna = null;
            this.sCveDosis = null;
            this.siMeses = null;
            this.iCveEsquemaVacunacion = null;
        }
    }
}

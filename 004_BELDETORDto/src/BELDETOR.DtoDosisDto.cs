/*
 * Describes one vaccine dose: the vaccine clave, the dose clave, a month count and the vaccination
 * scheme it belongs to, each behind a plain property. Besides the empty, parameter and copy
 * constructors, it overrides StartNullDto to clear its two string claves.
 */
namespace BELDETOR.Dto
{
    public class DosisDto : AbstractDto
    {

        #region Variables privadas correspondientes a los campos de la tabla dosis de BD
        private string scveVacuna = "";
        private string scveDosis = "";
        /// <summary>
        /// Stored as short, so the constructor takes a short and callers holding an int must cast
        /// explicitly; values above 32767 cannot be held.
        /// </summary>
        private short simeses = 0;
        /// <summary>
        /// Declared without an access modifier, which in C# makes it private like the other fields.
        /// </summary>
        int icveEsquemaVacunacion = 0;
        #endregion

        #region Constructores
        public DosisDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="cveVacuna">cveVacuna</param>
        /// <param name="cveDosis">cveDosis</param>
        /// <param name="meses">Meses</param>
        /// <param name="cveEsquemaVacunacion">cveEsquemaVacunacion</param>
        public DosisDto(string cveVacuna, string cveDosis, short meses,int cveEsquemaVacunacion)
        {
            this.sCveVacuna = cveVacuna;
            this.sCveDosis = cveDosis;
            this.siMeses = meses;
            this.iCveEsquemaVacunacion = cveEsquemaVacunacion;
        }

        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="dto">Objeto DosisDto a clonar</param>
        public DosisDto(DosisDto dto) 
        {
            this.sCveVacuna = dto.sCveVacuna;
            this.sCveDosis = dto.sCveDosis;
            this.siMeses = dto.siMeses;
            this.iCveEsquemaVacunacion = dto.iCveEsquemaVacunacion;
        }
        #endregion


        #region Propiedades
        public string sCveVacuna
        {
            get { return this.scveVacuna; }
            set { this.scveVacuna = value; }
        }

        public string sCveDosis
        {
            get { return this.scveDosis; }
            set { this.scveDosis = value; }
        }

        public short siMeses
        {
            get { return this.simeses; }
            set { this.simeses = value; }
        }

        public int iCveEsquemaVacunacion
        {
            get { return this.icveEsquemaVacunacion; }
            set { this.icveEsquemaVacunacion = value; }
        }
        #endregion

        #region Métodos públicos

        /// <summary>
        /// Método que sobrecarga el método StartNullDto
        /// </summary>
        public override void StartNullDto()
        {
            // Only the two string claves become null; siMeses and iCveEsquemaVacunacion keep
            // whatever value they had, which is zero for a default-constructed instance.
            this.sCveVacuna = null;
            this.sCveDosis = null;
        }
        #endregion


    }
}

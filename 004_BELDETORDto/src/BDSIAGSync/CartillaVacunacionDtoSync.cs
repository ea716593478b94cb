using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla CartillaVacunacion
    /// </summary>
    public class CartillaVacunacionDtoSync : BaseDto
    {
		/// <summary>
		/// Dose record for one child and vaccine. The unit, delegation, scheme and locality keys
		/// locate where the dose belongs.
		/// </summary>
		public String        CURPNino        { get; set; }
		public String        CveVacuna        { get; set; }
		public String        CveDosis        { get; set; }
		/// <summary>
		/// Both dates are non-nullable, so a dose not yet applied still holds some value here,
		/// DateTime.MinValue if nothing is assigned.
		/// </summary>
		public DateTime      FechProg      { get; set; }
		public DateTime      FechAplic      { get; set; }
		public String        Observaciones        { get; set; }
		public String        CveNumeroUnidad        { get; set; }
		public String        CveDelegacion        { get; set; }
		public String        CveEsquema        { get; set; }
		public String        CveLocalidad        { get; set; }
		public Int32         CveEsquemaVacunacion         { get; set; }
		public Int32         CveTipoAplicacionDosis         { get; set; }
        /// <summary>
        /// A flag for rescheduled doses. It defaults to false.
        /// </summary>
        public Boolean bReprogramada { get; set; }
        /// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="CartillaVacunacionDtoSync"/>.
		/// </summary>    
		public CartillaVacunacionDtoSync() { }

    }
}

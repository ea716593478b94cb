using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla Dosis
    /// </summary>
    public class DosisDtoSync : BaseDto
    {
		/// <summary>
		/// A dose of a vaccine within a vaccination scheme.
		/// </summary>
		public String        CveVacuna        { get; set; }
		public String        CveDosis        { get; set; }
		/// <summary>
		/// Meses is Int16, so the stored value is at most 32767. Nothing here rejects negatives.
		/// </summary>
		public Int16         Meses         { get; set; }
		public Int32         CveEsquemaVacunacion         { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="DosisDtoSync"/>.
		/// </summary>    
		public DosisDtoSync() { }

    }
}

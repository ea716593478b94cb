using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla Subdelegaciones
    /// </summary>
    public class SubdelegacionesDtoSync : BaseDto
    {
		
		/// <summary>
		/// A subdelegation office with its address. It is keyed by the delegation and subdelegation
		/// codes together.
		/// </summary>
		public String        CveDelegacion        { get; set; }
		public String        CveSubdelegacion        { get; set; }
		public String        Descripcion        { get; set; }
		public String        Calle        { get; set; }
		/// <summary>
		/// The street numbers and postal code are strings, so leading zeros and values such as
		/// "S/N" are kept as entered.
		/// </summary>
		public String        NumeroExterior        { get; set; }
		public String        NumeroInterior        { get; set; }
		public String        CodigoPostal        { get; set; }
		public String        Colonia        { get; set; }
		public String        Ciudad        { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="SubdelegacionesDtoSync"/>.
		/// </summary> 
		public SubdelegacionesDtoSync() { }
		
    }
}

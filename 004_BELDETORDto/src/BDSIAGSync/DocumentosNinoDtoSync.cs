using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla DocumentosNino
    /// </summary>
    public class DocumentosNinoDtoSync : BaseDto
    {
		/// <summary>
		/// Marks that a child has a given document within a document group. All three keys are
		/// strings and may be null.
		/// </summary>
		public String        CveDocumento        { get; set; }
		public String        CveGrupoDocumento        { get; set; }
		public String        CURPNino        { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="DocumentosNinoDtoSync"/>.
		/// </summary>    
		public DocumentosNinoDtoSync() { }

    }
}

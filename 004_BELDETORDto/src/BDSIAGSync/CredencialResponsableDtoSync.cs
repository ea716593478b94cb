using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla CredencialResponsable
    /// </summary>
    public class CredencialResponsableDtoSync : BaseDto
    {
		/// <summary>
		/// Links a credential folio and child to one authorised person. The same child and folio
		/// can appear once for each person.
		/// </summary>
		public Int16         Folio         { get; set; }
		public String        CurpNino        { get; set; }
		/// <summary>
		/// The authorised person key is a string with no format enforced here.
		/// </summary>
		public String        CvePersonaAutorizada        { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="CredencialResponsableDtoSync"/>.
		/// </summary>    
		public CredencialResponsableDtoSync() { }

    }
}

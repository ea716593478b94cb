using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla Credenciales
    /// </summary>
    public class CredencialesDtoSync : BaseDto
    {
		/// <summary>
		/// CurpNino and Folio identify the credential.
		/// </summary>
		public String        CurpNino        { get; set; }
		/// <summary>
		/// Folio is Int16, so values above 32767 cannot be held.
		/// </summary>
		public Int16         Folio         { get; set; }
		public DateTime?      FechaEmision      { get; set; }
		public Boolean?       PuedeImprimirse       { get; set; }
		public Int16?         CveEstatus         { get; set; }
		public Int16?         CveTipoPersona         { get; set; }
		public Int32?         NumeroCredencial         { get; set; }
		/// <summary>
		/// The photo is a raw byte array. It is null when no photo is loaded.
		/// </summary>
		public Byte[]        Foto        { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="CredencialesDtoSync"/>.
		/// </summary>    
		public CredencialesDtoSync() { }
        
    }
}

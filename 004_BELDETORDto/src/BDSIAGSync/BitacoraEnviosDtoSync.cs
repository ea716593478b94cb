using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla BitacoraEnvios
    /// </summary>
    public class BitacoraEnviosDtoSync : BaseDto
    {
		/// <summary>
		/// Every value type here is nullable, so each column can arrive without a value. Callers
		/// must check HasValue before reading .Value.
		/// </summary>
		public Int32?        IdBitacora        { get; set; }
		public DateTime?      FechaEnvio      { get; set; }
		public String        Mesinfo        { get; set; }
		/// <summary>
		/// TipoDocumento and Folio are plain strings with no length or format rule enforced here.
		/// </summary>
		public String        TipoDocumento        { get; set; }
		public String        Folio        { get; set; }
		public Int32?         Estatus         { get; set; }
		public Int32?         Suspension         { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="BitacoraEnviosDtoSync"/>.
		/// </summary>    
		public BitacoraEnviosDtoSync() { }
		
    }
}

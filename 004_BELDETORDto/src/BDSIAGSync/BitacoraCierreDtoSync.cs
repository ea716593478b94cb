using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla BitacoraCierre
    /// </summary>
    public class BitacoraCierreDtoSync : BaseDto
    {
		/// <summary>
		/// A DateTime that is never assigned stays DateTime.MinValue, so a missing closing date
		/// cannot be told apart from that value.
		/// </summary>
		public Int32         Id         { get; set; }
		public DateTime      FechaCierre      { get; set; }
		/// <summary>
		/// Mescierre is free text, and nothing here checks its format.
		/// </summary>
		public String        Mescierre        { get; set; }
		public Boolean       Estatus       { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="BitacoraCierreDtoSync"/>.
		/// </summary>    
		public BitacoraCierreDtoSync() { }

    }
}

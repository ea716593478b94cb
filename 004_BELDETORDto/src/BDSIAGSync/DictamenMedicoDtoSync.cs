/*
 * Holds a medical assessment record for sync: the CurpNino key, a review date, two Int16 indicator
 * keys, observations and a revaluation flag.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla DictamenMedicoDto
    /// </summary>
    public class DictamenMedicoDtoSync : BaseDto
    {
        public String        CurpNino        { get; set; }
		public DateTime      Fecharevisionmedica      { get; set; }
		public Int16         Cveindpeso         { get; set; }
		public Int16         Cveindtalla         { get; set; }
		public String        Observaciones        { get; set; }
		public Boolean        Requiererevaloracion        { get; set; }
		/// <summary>
		/// Nullable, so it can stay empty, unlike the non-nullable review date above.
		/// </summary>
		public DateTime?      Fecharevaloracion      { get; set; }
        public DictamenMedicoDtoSync()
        {
        }
    }
}

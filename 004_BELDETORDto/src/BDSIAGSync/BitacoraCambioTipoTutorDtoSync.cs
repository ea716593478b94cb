using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla BitacoraCambioTipoTutor
    /// </summary>
    public class BitacoraCambioTipoTutorDtoSync : BaseDto
    {
		/// <summary>
		/// Records a change of a tutor's type, holding the previous values (Ant) and the new values
		/// (Nva/Nvo) side by side.
		/// </summary>
		public Int32         iIdBitacoraCambioTipoTutor         { get; set; }
		public DateTime      dFechaMovimiento      { get; set; }
		/// <summary>
		/// Matricula, RazonSocial and NSS are plain strings, so any of them may be null when it
		/// does not apply to that type.
		/// </summary>
		public String        cMatriculaAnt        { get; set; }
		public String        cRazonSocialAnt        { get; set; }
		public String        cNSSAnt        { get; set; }
	    /// <summary>
	    /// The tutor type ids are Int16, and 0 is the default when none is assigned.
	    /// </summary>
	    public Int16         iIdCatTipoTutorAnt         { get; set; }
		public String        cMatriculaNva        { get; set; }
		public String        cRazonSocialNva        { get; set; }
		public String        cNSSNvo        { get; set; }
		public Int16         iIdCatTipoTutorNvo         { get; set; }
        /// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="BitacoraCambioTipoTutorDtoSync"/>.
		/// </summary>    
		public BitacoraCambioTipoTutorDtoSync() { }
    }
}

using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla PersonalDatosComplementa
    /// </summary>
    public class PersonalDatosComplementaDtoSync : BaseDto
    {
		/// <summary>
		/// A complementary course taken by the staff member identified by Curp.
		/// </summary>
		public Int32         CveDatoComplementario         { get; set; }
		public String        Curp        { get; set; }
		/// <summary>
		/// The period dates are non-nullable, and their order is not checked here.
		/// </summary>
		public DateTime      PeriodoDesde      { get; set; }
		public DateTime         PeriodoHasta       { get; set; }
		public String        Curso        { get; set; }
		public String        Lugar        { get; set; }
		/// <summary>
		/// Horas is Int16, so up to 32767 hours can be held. Nothing here rejects a negative value.
		/// </summary>
		public Int16         Horas         { get; set; }
		public Int16        CveTipoDocumento         { get; set; }
		public Int16         Estatus         { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="PersonalDatosComplementaDtoSync"/>.
		/// </summary>    
		public PersonalDatosComplementaDtoSync() { }

    }
}

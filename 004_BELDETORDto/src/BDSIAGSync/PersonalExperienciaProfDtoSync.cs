using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla PersonalExperienciaProf
    /// </summary>
    public class PersonalExperienciaProfDtoSync : BaseDto
    {
		/// <summary>
		/// A work experience entry for the staff member identified by Curp.
		/// </summary>
		public Int32         CveExperienciaProfesional         { get; set; }
		public String        Curp        { get; set; }
		/// <summary>
		/// Both dates are required value types, so a current job cannot leave PeriodoHasta empty.
		/// It keeps whatever value is assigned, or DateTime.MinValue.
		/// </summary>
		public DateTime      PeriodoDesde      { get; set; }
		public DateTime         PeriodoHasta       { get; set; }
		public String        Compania        { get; set; }
		public String        Puesto        { get; set; }
		public String        Funciones        { get; set; }
		public String        Referencia        { get; set; }
		/// <summary>
		/// The phone number is free text with no format enforced.
		/// </summary>
		public String        Telefono        { get; set; }
		public Int16         Estatus       { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="PersonalExperienciaProfDtoSync"/>.
		/// </summary>    
		public PersonalExperienciaProfDtoSync() { }
	}
}

using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla PersonalDatosAcademicos
    /// </summary>
    public class PersonalDatosAcademicosDtoSync : BaseDto
    {
		/// <summary>
		/// An academic record for the staff member identified by Curp.
		/// </summary>
		public Int32         CveDatoAcademico         { get; set; }
		public String        Curp        { get; set; }
		/// <summary>
		/// Both period dates are non-nullable. An open period still needs some value,
		/// DateTime.MinValue if left unset, and nothing here checks that Desde comes before Hasta.
		/// </summary>
		public DateTime      PeriodoDesde      { get; set; }
		public DateTime         PeriodoHasta       { get; set; }
		public String        Carrera        { get; set; }
		public String        Institucion        { get; set; }
		/// <summary>
		/// The document type and the status are Int16 codes whose meanings live outside this class.
		/// </summary>
		public Int16         CveTipoDocumento       { get; set; }
		public Int16         Estatus       { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="PersonalDatosAcademicosDtoSync"/>.
		/// </summary>    
		public PersonalDatosAcademicosDtoSync() { }

    }
}

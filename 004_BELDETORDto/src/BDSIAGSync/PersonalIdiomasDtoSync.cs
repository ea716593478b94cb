using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla PersonalIdiomas
    /// </summary>
    public class PersonalIdiomasDtoSync : BaseDto
    {
		/// <summary>
		/// A language entry for the staff member identified by Curp.
		/// </summary>
		public Int32         CvePersonalIdiomas         { get; set; }
		public String        Curp        { get; set; }
		public Int16         CveIdioma         { get; set; }
		public String        CentroEstudios        { get; set; }
		/// <summary>
		/// The four skill levels and the status are Int16 codes. Their ranges are not validated
		/// here.
		/// </summary>
		public Int16         Hablado         { get; set; }
		public Int16         Escrito         { get; set; }
		public Int16         Comprension         { get; set; }
		public Int16         Lectura         { get; set; }
		public Int16         Estatus         { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="PersonalIdiomasDtoSync"/>.
		/// </summary>    
		public PersonalIdiomasDtoSync() { }
		
    }
}

using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Objeto de transferencia de datos de la tabla Grupos
    /// </summary>
    public class GruposDtoSync : BaseDto
    {
		/// <summary>
		/// IdGrupoPadre refers to another group's IdGrupo, which allows a hierarchy. Null or empty
		/// may be used for a top-level group.
		/// </summary>
		public String        IdGrupo        { get; set; }
		public String        Nombre        { get; set; }
		public String        RazonSocial        { get; set; }
		/// <summary>
		/// Nothing here prevents a group from naming itself as parent.
		/// </summary>
		public String        IdGrupoPadre        { get; set; }

		/// <summary>
		/// Inicializa una nueva instancia de la clase <see cref="GruposDtoSync"/>.
		/// </summary>    
		public GruposDtoSync() { }

    }
}

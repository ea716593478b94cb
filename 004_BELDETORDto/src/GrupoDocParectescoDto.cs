/*
 * Holds a pair of string keys, a document group key and a kinship key, and turns them into a
 * pipe-delimited line appended after the text inherited from AbstractDto.
 */
using System;

namespace BELDETOR.Dto
{
    public class GrupoDocParectescoDto : AbstractDto
    {
        private String scveGrupoDocumento = "";      //Clave del grupo de documento      
        private String scveParentesco = "";          //Clave del parentesco

        /// <summary>
        /// Constructor vacio 
        /// </summary>
        public GrupoDocParectescoDto()
        {
        }

        /// <summary>
        /// Constructor completo
        /// </summary>
        /// <param name="scveGrupoDocumento">Clave del grupo de documento</param>
        /// <param name="scveParentesco">Clave del parentesco</param>
        public GrupoDocParectescoDto(String scveGrupoDocumento, String scveParentesco)
        {
            this.scveGrupoDocumento = scveGrupoDocumento;
            this.scveParentesco = scveParentesco;
        }

        /// <summary>
        /// Reads the private fields of dto directly, so a null dto throws NullReferenceException.
        /// Strings are immutable, so sharing their references gives an independent copy.
        /// </summary>
        public GrupoDocParectescoDto(GrupoDocParectescoDto dto)
        {
            this.scveGrupoDocumento = dto.scveGrupoDocumento;
            this.scveParentesco = dto.scveParentesco;
        }

        public String sCveGrupoDocumento
        {
            get { return scveGrupoDocumento ; }
            set { scveGrupoDocumento = value; }
        }

        public String sCveParentesco
        {
            get { return scveParentesco ; }
            set { scveParentesco = value; }
        }
        
        /// <summary>
        /// Each key is followed by "|". For keys "A1" and "03" the tail is "A1|03|". A null key
        /// adds only its pipe, because concatenating null gives an empty string.
        /// </summary>
        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            Trama += sCveGrupoDocumento + "|";
            Trama += sCveParentesco + "|";
            return Trama;
        }
    }
}

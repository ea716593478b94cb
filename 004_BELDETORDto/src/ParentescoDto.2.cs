/*
 * Keeps a description, a string key and two flags in get/set properties, created empty, from four
 * values, or as a copy of another instance. ToString appends them to the base class text in that
 * order, with the flags written as True or False, each value followed by a pipe.
 */
using System.Data.Common;
using System.Data.Metadata.Edm;

namespace BELDETOR.Dto
{
   public  class ParentescoDto : AbstractDto
   {
       #region [ATRIBUTOS]
       string sdescripcion = "";
       string scveParentesco = "";
       /// <summary>
       /// Both flags start false, so an instance built with the empty constructor adds
       /// ||False|False| to the base text.
       /// </summary>
       bool baplicaAsegurado = false;
       bool baplicaPersonaAutorizada = false;
       #endregion

       #region [CONSTRUCTOR]
       public ParentescoDto() 
       {
       }

       public ParentescoDto(string sdescripcion, string scveParentesco, bool baplicaAsegurado, bool baplicaPersonaAutorizada)
       {
           this.sdescripcion = sdescripcion;
           this.scveParentesco = scveParentesco;
           this.baplicaAsegurado = baplicaAsegurado;
           this.baplicaPersonaAutorizada = baplicaPersonaAutorizada;
       }

       /// <summary>
       /// Strings are immutable and the flags are value types, so changing the copy never alters
       /// the source.
       /// </summary>
       public ParentescoDto(ParentescoDto dto)
       {
           this.sdescripcion = dto.sdescripcion;
           this.scveParentesco = dto.scveParentesco;
           this.baplicaAsegurado = dto.baplicaAsegurado;
           this.baplicaPersonaAutorizada = dto.baplicaPersonaAutorizada;
       }
       #endregion

       #region [OBTENER Y ESTABLECER]

       public string sDescripcion{ get { return sdescripcion; } set { sdescripcion = value; } }
       public string sCveParentesco { get { return scveParentesco; } set { scveParentesco = value; } }
       public bool bAplicaAsegurado { get { return baplicaAsegurado; } set { baplicaAsegurado = value; } }
       public bool bAplicaPersonaAutorizada { get { return baplicaPersonaAutorizada; } set { baplicaPersonaAutorizada = value; } }
       #endregion

       /// <summary>
       /// The description comes before the key, matching the constructor's parameter order. For
       /// example, "D", "K", true and false give D|K|True|False|.
       /// </summary>
       public override string ToString()
       {
           string lineText = "";
           lineText += base.ToString();
            
           lineText += sdescripcion + "|";
           lineText += sCveParentesco + "|";
           lineText += bAplicaAsegurado.ToString() + "|";
           lineText += bAplicaPersonaAutorizada.ToString() + "|";
          
           return lineText;
       }
   }
}

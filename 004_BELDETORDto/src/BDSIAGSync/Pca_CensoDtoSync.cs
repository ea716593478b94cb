/*
 * Holds one census header: an integer key, four location code strings, an iCveConcentradoRaciones
 * value (the key name of Pca_ConcentradoRacionesDtoSync) and an edited flag. The positional
 * constructor follows declaration order, and the copy constructor duplicates another instance.
 * ToString writes the seven values as pipe-terminated segments after the base class text.
 */
using System;
namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class Pca_CensoDtoSync : BaseDto
    {
        public Int32 iCveCenso { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        public Int32 iCveConcentradoRaciones { get; set; }
        /// <summary>
        /// Defaults to false when the parameterless constructor is used and nothing sets it.
        /// </summary>
        public Boolean bEditado { get; set; }

        public Pca_CensoDtoSync()
        {}

        public Pca_CensoDtoSync(
          Int32 CveCenso,
          String CveNumeroUnidad,
          String CveDelegacion,
          String CveEsquema,
          String CveLocalidad,
          Int32 CveConcentradoRaciones,
          Boolean Editado)
        {
            this.iCveCenso = CveCenso;
            sCveNumeroUnidad = CveNumeroUnidad;
            sCveDelegacion = CveDelegacion;
            sCveEsquema = CveEsquema;
            sCveLocalidad = CveLocalidad;
            this.iCveConcentradoRaciones = CveConcentradoRaciones;
            this.bEditado = Editado;
        }
        
        public Pca_CensoDtoSync(Pca_CensoDtoSync dto)
        {
            // A null dto throws NullReferenceException on the first property read.
            this.iCveCenso = dto.iCveCenso;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            sCveEsquema = dto.sCveEsquema;
            sCveLocalidad = dto.sCveLocalidad;
            this.iCveConcentradoRaciones = dto.iCveConcentradoRaciones;
            this.bEditado = dto.bEditado;
        }
        
        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += iCveCenso.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            sClass += iCveConcentradoRaciones.ToString() + "|";
            // Prints "True" or "False", so every census line ends with the flag and a trailing
            // pipe.
            sClass += bEditado.ToString() + "|";
            return sClass;
        }
    }
}

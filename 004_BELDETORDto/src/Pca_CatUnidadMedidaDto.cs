/*
 * Holds one unit-of-measure catalogue row as auto-properties, plus three lists of other DTO types.
 * ToString writes the scalar values after the base class text, each followed by a pipe.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatUnidadMedidaDto : AbstractDto
    {
        //propiedades del dto
        public Int16 iCveCatUnidadMedida { set; get; }
        public String cDescripcion { set; get; }
        public String cAbreviacionSingular { set; get; }
        public String cAbreviacionPlural { set; get; }
        public Boolean bEliminado { set; get; }


        /// <summary>
        /// The empty constructor sets nothing, so these lists start as null and must be assigned
        /// before items are added; ToString leaves them out.
        /// </summary>
        public List<Pca_CatFrutasDto> Lista_Pca_CatFrutasDto { set; get; }
        public List<Pca_CatIngredienteSustitucionDto> Lista_Pca_CatIngredienteSustitucionDto { set; get; }
        public List<Pca_IngredienteDto> Lista_Pca_IngredienteDto { set; get; }



        //constructores
        public Pca_CatUnidadMedidaDto() { }



        //metodos

        


        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            sText += iCveCatUnidadMedida.ToString() + '|';
            // A null string concatenates as empty, so key 4 with nothing else set appends
            // "4||||False|".
            sText += cDescripcion + '|';
            sText += cAbreviacionSingular + '|';
            sText += cAbreviacionPlural + '|';
            sText += bEliminado.ToString() + '|';
            return sText;
        }

    }
}

/*
 * Represents one catalog entry as an AbstractDto: a nullable short key, a description, singular
 * and plural abbreviations, and a deletion flag. Unlike the DTOs that start their strings at "",
 * these backing fields have no initializers. A parameterless instance therefore has null strings,
 * a null key and false for bEliminado. The constructors fill values through the public properties,
 * and ToString writes them pipe-terminated after the base text.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
    public class tbl_Pca_CatUnidadMedidaDto : AbstractDto
    {
        private short? iCveCatUnidadMedidaField;
        private string cDescripcionField;
        private string cAbreviacionSingularField;
        private string cAbreviacionPluralField;
        private bool bEliminadoField;

        #region public properties

        public short? iCveCatUnidadMedida
        {
            get { return this.iCveCatUnidadMedidaField; }
            set { this.iCveCatUnidadMedidaField = value; }
        }

        public string cDescripcion
        {
            get { return this.cDescripcionField; }
            set { this.cDescripcionField = value; }
        }

        public string cAbreviacionSingular
        {
            get { return this.cAbreviacionSingularField; }
            set { this.cAbreviacionSingularField = value; }
        }

        public string cAbreviacionPlural
        {
            get { return this.cAbreviacionPluralField; }
            set { this.cAbreviacionPluralField = value; }
        }

        public bool bEliminado
        {
            get { return this.bEliminadoField; }
            set { this.bEliminadoField = value; }
        }
        #endregion

        #region constructor
        public tbl_Pca_CatUnidadMedidaDto() { }

        /// <summary>
        /// Copies through the properties rather than the fields. The properties only pass values
        /// through, so the effect is the same.
        /// </summary>
        public tbl_Pca_CatUnidadMedidaDto(tbl_Pca_CatUnidadMedidaDto dto)
        {
            iCveCatUnidadMedida = dto.iCveCatUnidadMedida;
            cDescripcion = dto.cDescripcion;
            cAbreviacionSingular = dto.cAbreviacionSingular;
            cAbreviacionPlural = dto.cAbreviacionPlural;
            bEliminado = dto.bEliminado;
        }

        /// <summary>
        /// Takes a plain short, so this path can't produce a null key. The parameter names shadow
        /// the properties, which is why this. is needed on the left-hand side.
        /// </summary>
        public tbl_Pca_CatUnidadMedidaDto(short iCveCatUnidadMedida, string cDescripcion, string cAbreviacionSingular, string cAbreviacionPlural, bool bEliminado)
        {
            this.iCveCatUnidadMedida = iCveCatUnidadMedida;
            this.cDescripcion = cDescripcion;
            this.cAbreviacionSingular = cAbreviacionSingular;
            this.cAbreviacionPlural = cAbreviacionPlural;
            this.bEliminado = bEliminado;

        }
        #endregion


        /// <summary>
        /// A fresh instance gives base + "||||False|": four empty segments for the null key and
        /// strings, then the flag.
        /// </summary>
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += this.iCveCatUnidadMedida + "|";
            S += this.cDescripcion + "|";
            S += this.cAbreviacionSingular + "|";
            S += this.cAbreviacionPlural + "|";
            S += this.bEliminado + "|";
            return S;
        }//!ToString

    }//!class
}//!namespace

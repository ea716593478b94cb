/*
 * Represents one row of a food subgroup catalogue: the subgroup key, the parent group key, a
 * description and a deleted flag, as an AbstractDto. The fields have no initializers, so a default
 * instance holds 0, 0, null and false. The copy and four-value constructors assign through the
 * properties, and ToString appends the four values after the base text.
 */
using BELDETOR.Dto;
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_CatSubGrupoAlimenticioDto : AbstractDto
    {
        #region Atributos

        private int _iCveCatSubGrupoAlimenticio;
        /// <summary>
        /// The group key is a short while the subgroup key is an int, so a group key above 32767
        /// needs a cast before it fits.
        /// </summary>
        private short _iCveCatGrupoAlimenticio;
        /// <summary>
        /// Defaults to null, not an empty string, when no constructor argument sets it.
        /// </summary>
        private string _cDescripcion;
        private Boolean _bEliminado;

        #endregion

        #region Propiedades

        public int iCveCatSubGrupoAlimenticio { get => _iCveCatSubGrupoAlimenticio; set => _iCveCatSubGrupoAlimenticio = value; }
        public short iCveCatGrupoAlimenticio { get => _iCveCatGrupoAlimenticio; set => _iCveCatGrupoAlimenticio = value; }
        public string cDescripcion { get => _cDescripcion; set => _cDescripcion = value; }
        public bool bEliminado { get => _bEliminado; set => _bEliminado = value; }

        #endregion

        #region Constructores

        public tbl_Pca_CatSubGrupoAlimenticioDto()
        { }

        public tbl_Pca_CatSubGrupoAlimenticioDto(tbl_Pca_CatSubGrupoAlimenticioDto dto)
        {
            iCveCatSubGrupoAlimenticio = dto.iCveCatSubGrupoAlimenticio;
            iCveCatGrupoAlimenticio = dto.iCveCatGrupoAlimenticio;
            cDescripcion = dto.cDescripcion;
            bEliminado = dto.bEliminado;
        }

        /// <summary>
        /// The description argument is named sDescripcion but is stored in cDescripcion.
        /// </summary>
        public tbl_Pca_CatSubGrupoAlimenticioDto(int iCveCatSubGrupoAlimenticio, short iCveCatGrupoAlimenticio, String sDescripcion, Boolean bEliminado)
        {
            this.iCveCatSubGrupoAlimenticio = iCveCatSubGrupoAlimenticio;
            this.iCveCatGrupoAlimenticio = iCveCatGrupoAlimenticio;
            this.cDescripcion = sDescripcion;
            this.bEliminado = bEliminado;
        }

        #endregion


        #region Metodos

        public override string ToString()
        {
            string srespuesta = "";
            srespuesta += base.ToString();
            srespuesta += this.iCveCatSubGrupoAlimenticio + "|";
            srespuesta += this.iCveCatGrupoAlimenticio + "|";
            srespuesta += this.cDescripcion + "|";
            // A bool prints as True or False, and a null description prints as an empty segment.
            // For keys 3 and 1 with no description and not deleted, the appended text is
            // "3|1||False|".
            srespuesta += this.bEliminado + "|";

            return srespuesta;
        }
        #endregion
    }
}

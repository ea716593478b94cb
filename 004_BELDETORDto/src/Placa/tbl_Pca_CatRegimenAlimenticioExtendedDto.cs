/*
 * Adds an age string and a manual attendance count to tbl_Pca_CatRegimenAlimenticioDto. Neither
 * field has an initializer, so a new instance starts with a null age and a count of 0.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    #region tbl_Pca_CatRegimenAlimenticioExtendedDto
    public class tbl_Pca_CatRegimenAlimenticioExtendedDto : tbl_Pca_CatRegimenAlimenticioDto
    {
        private string edad;
        private int iasistenciasManual;

        public String Edad
        {
            get { return edad; }
            set { edad = value; }
        }
        public int iAsistenciasManual { get => iasistenciasManual; set => iasistenciasManual = value; }

        public tbl_Pca_CatRegimenAlimenticioExtendedDto()
        { }
    }
    #endregion
}

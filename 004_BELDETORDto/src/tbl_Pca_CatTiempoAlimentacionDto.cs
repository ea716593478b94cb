/*
 * Holds one catalog entry with a short key, a description and a deleted flag. An entry is built
 * empty, from the three values, or by copying another entry, and is printed after the base text as
 * "key|description|flag|".
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_CatTiempoAlimentacionDto : AbstractDto
    {
        /// <summary>
        /// The key is a short, so it covers -32768 to 32767, and a caller holding an int must cast
        /// it explicitly.
        /// </summary>
        private short  ia_ictiempo_tb_pca;
        private string ia_cdescripcion_tb_pca;
        private bool   ia_beliminado_tb_pca;

        public tbl_Pca_CatTiempoAlimentacionDto()
            : base()
        {

        }

        /// <summary>
        /// Copies through the properties rather than the fields, so any logic placed in a setter
        /// also applies to copies. A null dto throws NullReferenceException.
        /// </summary>
        public tbl_Pca_CatTiempoAlimentacionDto(tbl_Pca_CatTiempoAlimentacionDto dto)
        {
            this.iCveCatTiempoAlimentacion = dto.iCveCatTiempoAlimentacion;
            this.cDescripcion = dto.cDescripcion;
            this.bEliminado = dto.bEliminado;
        }

        public tbl_Pca_CatTiempoAlimentacionDto(
            short iCveCatTiempoAlimentacion,
            string cDescripcion,
            bool bEliminado)
        {

            this.iCveCatTiempoAlimentacion = iCveCatTiempoAlimentacion;
            this.cDescripcion = cDescripcion;
            this.bEliminado = bEliminado;
        }

        #region Propiedades

        public short iCveCatTiempoAlimentacion
        {
            get { return ia_ictiempo_tb_pca; }
            set { ia_ictiempo_tb_pca = value; }
        }

        public string cDescripcion
        {
            get { return ia_cdescripcion_tb_pca; }
            set { ia_cdescripcion_tb_pca = value; }
        }

        public bool bEliminado
        {
            get { return ia_beliminado_tb_pca; }
            set { ia_beliminado_tb_pca = value; }
        }
        #endregion

        #region Metodos

        /// <summary>
        /// A fresh entry prints the base text plus "0||False|", since the description starts null
        /// and the flag false.
        /// </summary>
        public override string ToString()
        {
            String asResultado = "";
            asResultado += base.ToString();
            asResultado += iCveCatTiempoAlimentacion + "|";
            asResultado += cDescripcion + "|";
            asResultado += bEliminado + "|";

            return asResultado;
        }


        #endregion
    }
}

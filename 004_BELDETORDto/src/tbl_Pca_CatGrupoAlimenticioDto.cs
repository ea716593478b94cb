/*
 * Holds one tbl_Pca_CatGrupoAlimenticio entry: a short key, a description and a bEliminado flag,
 * each behind a plain property. The fields have no initializers, so a new instance has key 0,
 * cDescripcion null and bEliminado false. Instances are created empty, by copy, or from three
 * values. ToString prints the key, the description and the flag, in that order.
 */
namespace BELDETOR.Dto
{
    public class tbl_Pca_CatGrupoAlimenticioDto : AbstractDto
    {
        short _iCveCatGrupoAlimenticio;
        public short iCveCatGrupoAlimenticio
        {
            get {
                return _iCveCatGrupoAlimenticio;
            }
            set
            {
                _iCveCatGrupoAlimenticio = value;
            }
        }
        string _cDescripcion;
        public string cDescripcion
        {
            get {
                return _cDescripcion;
            }
            set
            {
                _cDescripcion = value;
            }
        }
        bool _bEliminado;
        public bool bEliminado
        {
            get {
                return _bEliminado;
            }
            set
            {
                _bEliminado = value;
            }
        }
        #region Constructors
        public tbl_Pca_CatGrupoAlimenticioDto() { }

        public tbl_Pca_CatGrupoAlimenticioDto(tbl_Pca_CatGrupoAlimenticioDto dto)
        {
            this.iCveCatGrupoAlimenticio = dto.iCveCatGrupoAlimenticio;
            this.cDescripcion = dto.cDescripcion;
            this.bEliminado = dto.bEliminado;
        }

        /// <summary>
        /// The parameter named sDescripcion is stored in cDescripcion.
        /// </summary>
        public tbl_Pca_CatGrupoAlimenticioDto(short iCveCatGrupoAlimenticio, string sDescripcion, bool bEliminado)
        {
            this.iCveCatGrupoAlimenticio = iCveCatGrupoAlimenticio;
            this.cDescripcion = sDescripcion;
            this.bEliminado = bEliminado;
        }
        #endregion Constructors

        #region Metodos
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.iCveCatGrupoAlimenticio + "|";
            row = row + this.cDescripcion + "|";
            // A bool prints as True or False. For example, (5, "X", true) gives the base text
            // followed by 5|X|True|, and a null description leaves 5||True|.
            row = row + this.bEliminado + "|";
            return row;
        }
        #endregion Metodos
    }
}

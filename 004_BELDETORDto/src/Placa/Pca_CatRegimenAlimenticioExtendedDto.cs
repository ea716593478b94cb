/*
 * Adds an int iAsistenciasManual, starting at 0, to Pca_CatRegimenAlimenticioDto.
 */
namespace BELDETOR.Dto.Placa
{
    public class Pca_CatRegimenAlimenticioExtendedDto : Pca_CatRegimenAlimenticioDto
    {
        public Pca_CatRegimenAlimenticioExtendedDto() { }

        public int iAsistenciasManual { get; set; }
    }
}

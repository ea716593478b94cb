/*
 * Bundles two row lists, one of Pca_ConcentradoRacExtendedDto and one of Pca_CensoExtendedDto,
 * into one object derived from AbstractDto. Both lists start empty. The full and copy constructors
 * replace them. ToString joins the base text and each list's own text with "|".
 */
namespace BELDETOR.Dto.Placa
{
    using System.Collections.Generic;

    #region Busquedas

    public class ConteosPlacaDto : AbstractDto
    {

        #region Miembros

        private List<Pca_ConcentradoRacExtendedDto> listconcentrado = new List<Pca_ConcentradoRacExtendedDto>();
        private List<Pca_CensoExtendedDto> listcenso = new List<Pca_CensoExtendedDto>();

        #endregion

        #region Constructores
        public ConteosPlacaDto()
        { }
        /// <summary>
        /// Stores the given list references as they are, so later changes to either list show
        /// through this object; a null list is kept and makes ToString throw.
        /// </summary>
        public ConteosPlacaDto(List<Pca_ConcentradoRacExtendedDto> listconcentrado, List<Pca_CensoExtendedDto> listcenso)
        {
            this.listconcentrado = listconcentrado;
            this.listcenso = listcenso;
        }
        /// <summary>
        /// Shares the source's lists instead of copying their items, so both objects see the same
        /// rows.
        /// </summary>
        public ConteosPlacaDto(ConteosPlacaDto dto)
        {
            this.listconcentrado = dto.listconcentrado;
            this.listcenso = dto.listcenso;
        }
        #endregion

        #region Propiedades
        public List<Pca_ConcentradoRacExtendedDto> listConcentrado
        {
            get { return this.listconcentrado; }
            set { this.listconcentrado = value; }
        }
        public List<Pca_CensoExtendedDto> listCenso
        {
            get { return this.listcenso; }
            set { this.listcenso = value; }
        }
        #endregion

        #region Métodos
        public override string ToString()
        {
            var mensaje = "";
            mensaje = base.ToString() + "|";
            mensaje = mensaje + listconcentrado.ToString() + "|";
            mensaje = mensaje + listcenso.ToString() + "|";
            return mensaje;
        }

        #endregion




    }
    #endregion
}

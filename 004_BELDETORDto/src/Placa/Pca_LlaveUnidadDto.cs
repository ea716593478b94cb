/*
 * Abstract base that gives Placa DTOs four shared key strings: unit number, delegation, esquema
 * and locality. The protected constructor means only subclasses create it, as
 * tbl_Pca_StockAlimentos_DetalleDto does.
 */
namespace BELDETOR.Dto.Placa
{
    public abstract class Pca_LlaveUnidadDto
    {
        /// <summary>
        /// None of the four fields has an initializer, so each is null until a subclass constructor
        /// or a caller sets it.
        /// </summary>
        private string cveNumeroUnidad;
        /// <summary>Propiedad de la clase</summary>
        public string CveNumeroUnidad
        {
            get { return cveNumeroUnidad; }
            set { cveNumeroUnidad = value; }
        }

        private string cveDelegacion;
        /// <summary>Propiedad de la clase</summary>
        public string CveDelegacion
        {
            get { return cveDelegacion; }
            set { cveDelegacion = value; }
        }

        private string cveEsquema;
        /// <summary>Propiedad de la clase</summary>
        public string CveEsquema
        {
            get { return cveEsquema; }
            set { cveEsquema = value; }
        }

        private string cveLocalidad;
        /// <summary>Propiedad de la clase</summary>
        public string CveLocalidad
        {
            get { return cveLocalidad; }
            set { cveLocalidad = value; }
        }

        protected Pca_LlaveUnidadDto() { }
    }
}

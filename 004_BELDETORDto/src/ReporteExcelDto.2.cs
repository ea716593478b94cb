/*
 * Pairs an integer key with a description in get/set properties, built empty, from both values, or
 * as a copy of another instance. ToString appends key|description| to the base class text.
 */
namespace BELDETOR.Dto
{
    public class ReporteExcelDto : AbstractDto
    {
        #region [ATRIBUTOS]
        /// <summary>
        /// The key starts at 0 and the description starts empty, so an instance built with the
        /// empty constructor adds 0|| to the base text.
        /// </summary>
        int icveReporteExcel = 0;
        string sdescripcion = "";
        #endregion

        #region [CONSTRUCTOR]
        public ReporteExcelDto()
        {
        }
        public ReporteExcelDto(int icveReporteExcel, string sdescripcion)
        {
            this.icveReporteExcel = icveReporteExcel;
            this.sdescripcion = sdescripcion;
        }
        public ReporteExcelDto(ReporteExcelDto dto)
        {
            this.icveReporteExcel = dto.icveReporteExcel;
            this.sdescripcion = dto.sdescripcion;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public int iCveReporteExcel { get { return icveReporteExcel; } set { icveReporteExcel = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }
        #endregion

        /// <summary>
        /// Key 2 with description "R" adds 2|R|.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            lineText += iCveReporteExcel.ToString() + "|";
            lineText += sDescripcion + "|";
            
            return lineText;
        }
    }
}

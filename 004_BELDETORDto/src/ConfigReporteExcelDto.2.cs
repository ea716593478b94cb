/*
 * Holds four values: an int report key, the string key sCveIdentificacionFK, and the int row and
 * column numbers iFila and iColumna. Nothing checks that the row or column is positive, so 0 or
 * negative values are stored as given. Whether the numbers are zero-based or one-based depends on
 * the code that reads them. ToString renders the four values pipe-separated after the base class
 * text.
 */
namespace BELDETOR.Dto
{
    public class ConfigReporteExcelDto: AbstractDto
    {
        private int icveReporteExcel = 0;
        private string scveIdentificacionFK = "";
        /// <summary>
        /// Both coordinates default to 0 until a constructor or setter changes them.
        /// </summary>
        private int ifila = 0;
        private int icolumna = 0;

        public ConfigReporteExcelDto()
        {
        }
        /// <summary>
        /// Stores the arguments in order: the report key, the string key, then the row before the
        /// column. Swapping the last two still compiles, because both are int.
        /// </summary>
        public ConfigReporteExcelDto(int icveReporteExcel, string scveIdentificacionFK, int ifila, int icolumna)
        {
            this.icveReporteExcel = icveReporteExcel;
            this.scveIdentificacionFK = scveIdentificacionFK;
            this.ifila = ifila;
            this.icolumna = icolumna;
        }
        /// <summary>
        /// Copies the four fields. A null argument throws NullReferenceException.
        /// </summary>
        public ConfigReporteExcelDto(ConfigReporteExcelDto dto)
        {
            icveReporteExcel = dto.icveReporteExcel;
            scveIdentificacionFK = dto.scveIdentificacionFK;
            ifila = dto.ifila;
            icolumna = dto.icolumna;
        }

        public int iCveReporteExcel
        {
            get
            {
                return icveReporteExcel;
            }
            set
            {
                icveReporteExcel = value;
            }
        }
        public string sCveIdentificacionFK
        {
            get
            {
                return scveIdentificacionFK;
            }
            set
            {
                scveIdentificacionFK = value;
            }
        }
        public int iFila
        {
            get
            {
                return ifila;
            }
            set
            {
                ifila = value;
            }
        }
        public int iColumna
        {
            get
            {
                return icolumna;
            }
            set
            {
                icolumna = value;
            }
        }

	public override string ToString()
	{
		// Report key 1, string key "X", row 4 and column 2 render as the base text plus
		// "1|X|4|2|".
		string SharpToString = "";
        SharpToString += base.ToString();
        SharpToString+= this.iCveReporteExcel.ToString() + "|";
        SharpToString+= this.sCveIdentificacionFK + "|";
        SharpToString+= this.iFila.ToString() + "|";
        SharpToString+= this.iColumna.ToString() + "|";

		return SharpToString ;
	}
                                                                    
    }
}

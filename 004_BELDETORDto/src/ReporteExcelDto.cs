/*
 * Holds an Excel report entry as a numeric key and a description. It is built empty, from both
 * values or by copying another instance. ToString appends both after the base text, each followed
 * by a pipe: key 3 with description "Ventas" adds "3|Ventas|".
 */
using System;

namespace BELDETOR.Dto
{  
    public class ReporteExcelDto : AbstractDto
    {
            /// <summary>
            /// An unset entry has key 0 and an empty description. The key is not nullable, and
            /// there is no StartNullDto override.
            /// </summary>
            private int icveReporteExcel = 0;
            private String sdescripcion = "";
            
            /**
             * Constructor por defecto de la clase ReporteExcelDto
             */
            public ReporteExcelDto()
            {
            }
            
            /**
             * Constructor de la clase ReporteExcelDto
             * */
            public ReporteExcelDto(
                Int32 icveReporteExcel, 
                System.String sdescripcion)
            {
                this.icveReporteExcel = icveReporteExcel;
                this.sdescripcion = sdescripcion;
            }

            public ReporteExcelDto(ReporteExcelDto dto)
            {
                this.icveReporteExcel = dto.icveReporteExcel;
                this.sdescripcion = dto.sdescripcion;
            }

            public Int32 iCveReporteExcel
            {      
                get { return icveReporteExcel; }
                set { icveReporteExcel = value; }                
            }
            
            public System.String sDescripcion
            {      
                get { return sdescripcion; }
                set { sdescripcion = value; }                
            }
            
            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.iCveReporteExcel + "|";
                cadena += this.sDescripcion + "|";
                

                return cadena;
            }
    }
}

/*
 * Describes one scheduled evaluation for a child: the CURP, a consecutive number, an evaluation
 * type key and description, an exam key, a concatenated text and a scheduled from/to date range.
 * It is filled through the eight-value constructor, a field-by-field copy constructor or the
 * setters. ToString writes the values after the base text in the constructor's parameter order,
 * each followed by a pipe. It does not override StartNullDto.
 */
using System;

namespace BELDETOR.Dto.EvDesarrollo
{
    public class CargaEvaluacionesEmpalmadasDto : AbstractDto
    {
            private string scurpNino = "";
            /// <summary>
            /// new DateTime() is DateTime.MinValue, midnight on 1 January 0001. An unset range
            /// therefore reads as that date, not as the current time used by the other DTOs.
            /// </summary>
            private DateTime dprogramadoDel = new DateTime();
            private DateTime dprogramadoAl = new DateTime();
            private string sdstipoevaluacion = "";
            /// <summary>
            /// This holds whatever text the caller supplies; nothing in this class builds it from
            /// the other fields.
            /// </summary>
            private string sconcatenado = "";
            private string scveexamen = "";
            private int iconsecutivo = 0;
            /// <summary>
            /// Both numeric fields and both dates are not nullable, so an unset instance shows 0
            /// and DateTime.MinValue rather than null.
            /// </summary>
            private int icvetipoevaluacion = 0; 
            
            /**
             * Constructor por defecto de la clase CargaEvaluacionesEmpalmadasDto
             */
            public CargaEvaluacionesEmpalmadasDto()
            {
            }
            
            /**
             * Constructor de la clase CargaEvaluacionesEmpalmadasDto
             * */
            public CargaEvaluacionesEmpalmadasDto(
                Int32 consecutivo, 
                System.String curpNino, 
                Int32 cvetipoevaluacion , 
                System.String dstipoevaluacion ,
                System.String cveexamen,
                System.String concatenado,
                DateTime programadoDel,
                DateTime programadoAl)
            {
                // The parameter order (consecutive, CURP, type key, type description, exam key,
                // concatenated text, from date, to date) differs from the order of the field
                // declarations, so positional callers must follow the signature. The four string
                // parameters could be swapped without a compile error.
                this.iconsecutivo = consecutivo;
                this.scurpNino = curpNino;
                this.icvetipoevaluacion = cvetipoevaluacion;
                this.sdstipoevaluacion = dstipoevaluacion;
                this.scveexamen = cveexamen;
                this.sconcatenado = concatenado;
                this.dprogramadoDel = programadoDel;
                this.dprogramadoAl = programadoAl;
            }

            /// <summary>
            /// Copies all eight fields in another order than the main constructor; the order has no
            /// effect because each assignment is independent. A null argument throws.
            /// </summary>
            public CargaEvaluacionesEmpalmadasDto(CargaEvaluacionesEmpalmadasDto dto)
            {
                this.scurpNino = dto.scurpNino;
                this.dprogramadoDel = dto.dprogramadoDel;
                this.dprogramadoAl =dto.dprogramadoAl;
                this.sdstipoevaluacion = dto.sdstipoevaluacion;
                this.sconcatenado = dto.sconcatenado;
                this.icvetipoevaluacion = dto.icvetipoevaluacion;
                this.scveexamen = dto.scveexamen;
                this.iconsecutivo = dto.iconsecutivo;
            }

            public Int32 iConsecutivo
            {      
                get { return iconsecutivo; }
                set { iconsecutivo = value; }                
            }
            
            public System.String sCURPNino
            {      
                get { return scurpNino; }
                set { scurpNino = value; }                
            }

            public Int32 iCveTipoEvaluacion
            {      
                get { return icvetipoevaluacion; }
                set { icvetipoevaluacion = value; }                
            }

            public System.String sDsTipoEvaluacion
            {      
                get { return sdstipoevaluacion; }
                set { sdstipoevaluacion = value; }                
            }

            public System.String sCveExamen
            {      
                get { return scveexamen; }
                set { scveexamen = value; }                
            }
            
            public System.String sConcatenado
            {      
                get { return sconcatenado; }
                set { sconcatenado = value; }                
            }
            
            public DateTime dProgramadoDel
            {      
                get { return dprogramadoDel; }
                set { dprogramadoDel = value; }                
            }
            
            public DateTime dProgramadoAl
            {      
                get { return dprogramadoAl; }
                set { dprogramadoAl = value; }                
            }

            public override String ToString()
            {
                 String cadena = "";

                cadena += base.ToString();
                cadena += this.iConsecutivo + "|";
                cadena += this.sCURPNino + "|";
                cadena += this.iCveTipoEvaluacion + "|";
                cadena += this.sDsTipoEvaluacion + "|";
                cadena += this.sCveExamen + "|";
                cadena += this.sConcatenado + "|";
                // DateTime values use current-culture formatting; an unset date prints as that
                // culture's form of 01/01/0001 at midnight.
                cadena += this.dProgramadoDel + "|";
                cadena += this.dProgramadoAl + "|";
                
                return cadena;
            }
    }
}

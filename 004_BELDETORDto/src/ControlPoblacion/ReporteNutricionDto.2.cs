/*
 * Holds one row of a nutrition report keyed by iCveNumeroSala, with a description and five integer
 * counters that default to zero or empty. Values go through property pairs over private fields and
 * are copied field by field by the copy constructor. ToString flattens the row into
 * pipe-terminated text after AbstractDto's own ToString.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion {
    public class ReporteNutricionDto : AbstractDto {
        private int icvenumerosala = 0;
        private string sdescripcion = "";
        private int idesayuno = 0;
        private	int icomida1 = 0; 
        private int icomida2 = 0; 
        private int icolacion = 0; 
        private	int imerienda = 0;        

        public ReporteNutricionDto() : base() {}

        /// <summary>
        /// Copies all seven fields. base() runs first, so state held by AbstractDto comes from its
        /// default constructor rather than from dto. A null dto throws NullReferenceException.
        /// </summary>
        public ReporteNutricionDto(ReporteNutricionDto dto) : base() {
            this.icvenumerosala = dto.icvenumerosala;
            this.sdescripcion = dto.sdescripcion;            
            this.idesayuno = dto.idesayuno;
            this.icomida1 = dto.icomida1;
            this.icomida2 = dto.icomida2;
            this.icolacion = dto.icolacion;
            this.imerienda = dto.imerienda;
        }

        public int iCveNumeroSala {
            get { return icvenumerosala; }
            set { icvenumerosala = value; }
        }

        public string sDescripcion {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public int iDesayuno {
            get { return idesayuno; }
            set { idesayuno = value; }
        }

        public int iComida1 {
            get { return icomida1; }
            set { icomida1 = value; }
        }

        public int iComida2 {
            get { return icomida2; }
            set { icomida2 = value; }
        }
        
        public int iColacion {
            get { return icolacion; }
            set { icolacion = value; }
        }
        
        public int iMerienda {
            get { return imerienda; }
            set { imerienda = value; }
        }

        /// <summary>
        /// Each appended value ends with a pipe, and null strings print empty. With default values,
        /// the text after AbstractDto's part is "0||0|0|0|0|".
        /// </summary>
        public override String ToString() {
            String Separador = "";
            Separador += base.ToString();
            Separador += iCveNumeroSala.ToString() + "|";
            Separador += sDescripcion + "|";
            Separador += iComida1.ToString() + "|";
            Separador += iComida2.ToString() + "|";
            Separador += iColacion.ToString() + "|";
            Separador += iMerienda.ToString() + "|";
            return Separador;
        }
    }
}

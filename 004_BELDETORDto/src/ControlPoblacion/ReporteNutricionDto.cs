 

/*
 * Holds a count table row: an int key, a description and five int counters. It can be built empty
 * or as a copy, and ToString renders the values pipe-separated after the base class text.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    public class ReporteNutricionDto : AbstractDto
    {
        private int icvenumerosala = 0;
        private string sdescripcion = "";
        private int idesayuno = 0;
        private int icomida1 = 0;
        private int icomida2 = 0;
        private int icolacion = 0;
        private int imerienda = 0;

        public ReporteNutricionDto() : base()
        { }


        /// <summary>
        /// Copies all seven fields, including iDesayuno. There is no base(dto) call, so AbstractDto
        /// state comes from its parameterless constructor, and a null argument throws
        /// NullReferenceException.
        /// </summary>
        public ReporteNutricionDto(ReporteNutricionDto dto)
        {
            this.icvenumerosala = dto.icvenumerosala;
            this.sdescripcion = dto.sdescripcion;
            this.idesayuno = dto.idesayuno;
            this.icomida1 = dto.icomida1;
            this.icomida2 = dto.icomida2;
            this.icolacion = dto.icolacion;
            this.imerienda = dto.imerienda;




        }
         
        public int iCveNumeroSala
        {
            get{ return icvenumerosala;}
            set{ icvenumerosala=value;}
        }

        public string sDescripcion
        {
            get{ return sdescripcion; }
            set{ sdescripcion = value; }
        }

        public int iDesayuno
        {
            get{ return idesayuno; }
            set{ idesayuno = value; }
        }

        public int iComida1
        {
            get{ return icomida1; }
            set{ icomida1 = value; }
        }

        public int iComida2
        {
            get{ return icomida2; }
            set{ icomida2 = value; }
        }

        public int iColacion
        {
            get{ return icolacion; }
            set{ icolacion = value; }
        }

        public int iMerienda
        {
            get{ return imerienda; }
            set{ imerienda = value; }
        }


        /// <summary>
        /// Each value is followed by '|'. For key 3, description "A", then 1, 2, 0 and 4 in the
        /// order written below, the text after the base part is "3|A|1|2|0|4|".
        /// </summary>
        public override string ToString()
        {
            string skey = "";
            skey += base.ToString();

            skey += (iCveNumeroSala) + "|";
            skey += (sDescripcion) + "|";
            skey += (iComida1) + "|";
            skey += (iComida2) + "|";
            skey += (iColacion) + "|";
            skey += (iMerienda) + "|";
            return skey;
        }



    }
}

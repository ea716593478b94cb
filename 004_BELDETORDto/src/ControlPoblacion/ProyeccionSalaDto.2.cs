/*
 * Describes the projected population of a room: counts of children entering, continuing and
 * leaving, a total, and whether a previous and a next room exist, with their descriptions. It can
 * be built empty, from all eight values given positionally, or by copying another instance.
 * ToString lays the values out after the AbstractDto text in that same order, each closed by '|'.
 */
using BELDETOR.Dto;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class ProyeccionSalaDto : AbstractDto
    {
        private int iingresan = 0;
        private int icontinuan = 0;
        private int iegresan = 0;
        private int itotal = 0;
        private bool bexisteSalaAnt = false;
        private bool bexisteSalaSig = false;
        private string sdescSalaAnt = "";
        private string sdescSalaSig = "";

        public ProyeccionSalaDto() { }

        /// <summary>
        /// Arguments are stored exactly as given. Nothing here checks that iTotal matches the other
        /// counts, or that a description is present when its existence flag is true.
        /// </summary>
        public ProyeccionSalaDto(int iingresan, int icontinuan, int iegresan, int itotal,
            bool bexisteSalaAnt, bool bexisteSalaSig, string sdescSalaAnt, string sdescSalaSig)
        {
            this.iingresan = iingresan;
            this.icontinuan = icontinuan;
            this.iegresan = iegresan;
            this.itotal = itotal;
            this.bexisteSalaAnt = bexisteSalaAnt;
            this.bexisteSalaSig = bexisteSalaSig;
            this.sdescSalaAnt = sdescSalaAnt;
            this.sdescSalaSig = sdescSalaSig;
        }

        /// <summary>
        /// Copies all eight fields from dto; the base part comes from AbstractDto's parameterless
        /// constructor.
        /// </summary>
        public ProyeccionSalaDto(ProyeccionSalaDto dto)
        {
            this.iingresan = dto.iingresan;
            this.icontinuan = dto.icontinuan;
            this.iegresan = dto.iegresan;
            this.itotal = dto.itotal;
            this.bexisteSalaAnt = dto.bexisteSalaAnt;
            this.bexisteSalaSig = dto.bexisteSalaSig;
            this.sdescSalaAnt = dto.sdescSalaAnt;
            this.sdescSalaSig = dto.sdescSalaSig;
        }

        public int iIngresan { get { return iingresan; } set { iingresan = value; } }
        public int iContinuan { get { return icontinuan; } set { icontinuan = value; } }
        public int iEgresan { get { return iegresan; } set { iegresan = value; } }
        public int iTotal { get { return itotal; } set { itotal = value; } }
        public bool bExisteSalaAnt { get { return bexisteSalaAnt; } set { bexisteSalaAnt = value; } }
        public bool bExisteSalaSig { get { return bexisteSalaSig; } set { bexisteSalaSig = value; } }
        public string sDescSalaAnt { get { return sdescSalaAnt; } set { sdescSalaAnt = value; } }
        public string sDescSalaSig { get { return sdescSalaSig; } set { sdescSalaSig = value; } }

        /// <summary>
        /// Booleans print as "True" or "False". Example: the values (3, 10, 2, 13, true, false,
        /// "A", "") give the tail "3|10|2|13|True|False|A||", where the final empty description
        /// still gets its pipe.
        /// </summary>
        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.iIngresan.ToString() + "|";
            sTxt += this.iContinuan.ToString() + "|";
            sTxt += this.iEgresan.ToString() + "|";
            sTxt += this.iTotal.ToString() + "|";
            sTxt += this.bExisteSalaAnt.ToString() + "|"; ;
            sTxt += this.bExisteSalaSig.ToString() + "|"; ;
            sTxt += this.sDescSalaAnt + "|"; 
            sTxt += this.sDescSalaSig + "|"; 
            return sTxt;
        }
    }
}

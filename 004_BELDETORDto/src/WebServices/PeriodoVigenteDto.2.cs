/*
 * Holds a period number, month, year, a value text and a description, which ToString prints as
 * five pipe-delimited columns. The class declares no base class, so base() calls the object
 * constructor.
 */
namespace BELDETOR.Dto.WebServices
{
    public class PeriodoVigenteDto
    {
        #region Atributos
        /// <summary>
        /// Plain ints with no range check, so month and year are stored exactly as given.
        /// </summary>
        private int iperiodo = 0;
        private int imes = 0;
        private int ianio = 0;
        private string svalor = "";
        private string sdescripcion = "";
        #endregion

        #region Constructores

        public PeriodoVigenteDto():base()
        {

        }
        #endregion

        #region Accesadores
        public int iPeriodo
        {
            get { return iperiodo; }
            set { iperiodo = value; }
        }
        public int iMes
        {
            get { return imes; }
            set { imes = value; }
        }
        public int iAnio
        {
            get { return ianio; }
            set { ianio = value; }
        }
        public string sValor
        {
            get { return svalor; }
            set { svalor = value; }
        }
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }
        #endregion

        #region Metodos
        public override string ToString()
        {
            string sColumnas = "";

            // With the defaults, a new instance prints "0|0|0|||": three zeros and two empty
            // strings, each followed by "|".
            sColumnas += iPeriodo.ToString() + "|";
            sColumnas += iMes.ToString() + "|";
            sColumnas += iAnio.ToString() + "|";
            sColumnas += sValor + "|";
            sColumnas += sDescripcion + "|";
            return sColumnas;
        }
        #endregion
    }
}

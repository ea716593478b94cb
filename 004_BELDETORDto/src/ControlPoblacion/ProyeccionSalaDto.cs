/*
 * Holds a sala projection as plain values: counts for ingresan, continúan and egresan, a total,
 * flags for whether a previous and a next sala exist, and their descriptions. Values come in
 * through the parameter constructor, the copy constructor or the setters. ToString writes them as
 * one pipe-delimited line after the text returned by AbstractDto.ToString.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// Definición del objeto DTO
    /// </summary>
    public class ProyeccionSalaDto : AbstractDto
    {
        #region Atributos
        /// <summary>
        /// Counts start at 0, flags at false and descriptions at the empty string, so a
        /// default-constructed instance prints 0|0|0|0|False|False||| after the base text.
        /// </summary>
        private int iingresan = 0;

        private int icontinuan = 0;

        private int iegresan = 0;

        /// <summary>
        /// itotal is stored exactly as given; nothing here sums it from the other three counts or
        /// checks it against them.
        /// </summary>
        private int itotal = 0;

        private bool bexisteSalaAnt = false;

        private bool bexisteSalaSig = false;

        private string sdescSalaAnt = "";

        private string sdescSalaSig = "";

        /// <summary>
        /// Constructor por omisión.
        /// </summary>
        public ProyeccionSalaDto() { }

        /// <summary>
        /// Constructor por parámetros.
        /// </summary>
        /// <param name="iingresan">Ingresan</param>
        /// <param name="icontinuan">Continuan</param>
        /// <param name="iegresan">Egresan</param>
        /// <param name="itotal">Total</param>
        /// <param name="bexisteSalaAnt">Existe sala anterior</param>
        /// <param name="bexisteSalaSig">Existe sala siguiente</param>
        /// <param name="sdescSalaAnt">Descripcion de la sala anterior</param>
        /// <param name="sdescSalaSig">Descripcion de la sala siguiente</param>
        public ProyeccionSalaDto(int iingresan, int icontinuan, int iegresan, int itotal, bool bexisteSalaAnt, 
            bool bexisteSalaSig, string sdescSalaAnt, string sdescSalaSig)
        {
            // Each argument is assigned unchanged, so a null description stays null instead of
            // taking the empty-string default; ToString later writes it as an empty field.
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
        /// Constructor por copia.
        /// </summary>
        /// <param name="dto">Dto de la proyección de la sala</param>
        public ProyeccionSalaDto(ProyeccionSalaDto dto)
        {

            // Reads the source's private fields directly, which C# allows between instances of the
            // same class, and a null dto throws NullReferenceException. Only the fields declared
            // here are copied, because the AbstractDto part is built by its parameterless
            // constructor. Every member is a value type or an immutable string, so the copy shares
            // no mutable state with the source.
            this.iingresan = dto.iingresan;
            this.icontinuan = dto.icontinuan;
            this.iegresan = dto.iegresan;
            this.itotal = dto.itotal;
            this.bexisteSalaAnt = dto.bexisteSalaAnt;
            this.bexisteSalaSig = dto.bexisteSalaSig;
            this.sdescSalaAnt = dto.sdescSalaAnt;
            this.sdescSalaSig = dto.sdescSalaSig;

        }
        #endregion

        #region Métodos
        public int iIngresan
        {
            get { return iingresan; }
            set { iingresan = value; }
        }
        public int iContinuan
        {
            get { return icontinuan; }
            set { icontinuan = value; }
        }
        public int iEgresan
        {
            get { return iegresan; }
            set { iegresan = value; }
        }
        public int iTotal
        {
            get { return itotal; }
            set { itotal = value; }
        }
        public bool bExisteSalaAnt
        {
            get { return bexisteSalaAnt; }
            set { bexisteSalaAnt = value; }
        }
        public bool bExisteSalaSig
        {
            get { return bexisteSalaSig; }
            set { bexisteSalaSig = value; }
        }
        public string sDescSalaAnt
        {
            get { return sdescSalaAnt; }
            set { sdescSalaAnt = value; }
        }
        public string sDescSalaSig
        {
            get { return sdescSalaSig; }
            set { sdescSalaSig = value; }
        }

        #region ToString
        /// <summary>
        /// Método ToString del DTO
        /// </summary>
        /// <returns>Datos de la proyección de sala en un texto</returns>
        public override string ToString()
        {
            // Appends each value in declaration order, each followed by '|', with booleans written
            // as True or False. For example, 3, 5, 2, 10, true, false, "A", "B" gives the base
            // text followed by 3|5|2|10|True|False|A|B|.
            var s = "";
            s += base.ToString();
            s = s + iIngresan + "|";
            s = s + iContinuan + "|";
            s = s + iEgresan + "|";
            s = s + iTotal + "|";
            s = s + bExisteSalaAnt + "|";
            s = s + bExisteSalaSig + "|";
            s = s + sDescSalaAnt + "|";
            s = s + sDescSalaSig + "|";
            return s;
        }

        #endregion
        #endregion
    }
}

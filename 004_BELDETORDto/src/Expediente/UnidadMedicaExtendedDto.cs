/*
 * Extends UnidadMedicaDto with a child's CURP, names and NSS, director and nursery names, a unit
 * number, a short status code, a date and a scheme key. The string fields start empty and the
 * status at 0. dfecha takes DateTime.Now when the object is built, and scveEsquema has no
 * initializer. The copy constructor chains to the base copy constructor and then copies all eleven
 * added fields. ToString appends them after the base text, separated by pipes.
 */
using System;



namespace BELDETOR.Dto.Expediente
{
    public class UnidadMedicaExtendedDto: UnidadMedicaDto
    { 
        #region Attributes
        /// <summary>
        /// scveEsquema has no initializer, so it is null until set; ToString still prints it, as an
        /// empty string, at the end of the line.
        /// </summary>
        string scveEsquema;
        private string scURPNino = "";
        private string sapellidoPaterno = "";
        private string sapellidoMaterno = "";
        private string snombreNino = "";
        private string snSS = "";
        private string snombreDirectora = "";
        private string snombreGuarderia = "";
        private string scveNumeroUnidad = "";
        private short sicveEstatus = 0;
        /// <summary>
        /// DateTime.Now is read when each instance is constructed, so the default includes the time
        /// of day and differs between objects built at different moments.
        /// </summary>
        private DateTime dfecha = DateTime.Now;

        #endregion
        #region Default constructor
        public UnidadMedicaExtendedDto() { }
        /// <summary>
        /// The copy constructor copies dfecha, so a copy keeps the source's date.
        /// </summary>
        public UnidadMedicaExtendedDto(UnidadMedicaExtendedDto dto):base(dto)
        {
            this.scURPNino = dto.scURPNino;
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.snombreNino = dto.snombreNino;
            this.snSS = dto.snSS;
            // Assigns through the sNombreDirectora property, which writes snombreDirectora, so the
            // effect matches the direct field copies around it.
            this.sNombreDirectora = dto.sNombreDirectora;
            this.snombreGuarderia = dto.snombreGuarderia;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.sicveEstatus = dto.sicveEstatus;
            this.sCveEsquema = dto.sCveEsquema;
            this.dfecha = dto.dfecha;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public String sCURPNino
        {
            get { return scURPNino; }
            set { scURPNino = value; }
        }
        public String sApellidoPaterno
        {
            get { return sapellidoPaterno; }
            set { sapellidoPaterno = value; }
        }
        public String sApellidoMaterno
        {
            get { return sapellidoMaterno; }
            set { sapellidoMaterno = value; }
        }
        public String sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }
        public String sNSS
        {
            get { return snSS; }
            set { snSS = value; }
        }
        public String sNombreDirectora
        {
            get { return snombreDirectora; }
            set { snombreDirectora  = value ; }
        }
        public String sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { scveNumeroUnidad = value; }
        }
        public short siCveEstatus
        {
            get { return sicveEstatus; }
            set { sicveEstatus = value; }
        }
        public DateTime dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }
        public String sNombreGuarderia
        {
            get { return snombreGuarderia; }
            set { snombreGuarderia = value; }
        }

        public String sCveEsquema
        {
            get { return scveEsquema; }
            set { scveEsquema = value; }
        }
        
        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// Appends the ten fields from sCURPNino through dFecha, each followed by '|', then
        /// sCveEsquema with no trailing pipe, so the line ends on the scheme value. dFecha goes
        /// through ToShortDateString, which drops the time and formats the date for the current
        /// culture.
        /// </summary>
        public override String ToString()
        {

			string  temp = "";
			temp+= base.ToString();
            temp += this.sCURPNino + "|";
            temp += this.sApellidoPaterno + "|";
            temp += this.sApellidoMaterno + "|";
            temp += this.sNombreNino + "|";
            temp += this.sNSS + "|";
            temp += this.sNombreDirectora + "|";
            temp += this.sNombreGuarderia + "|";
            temp += this.sCveNumeroUnidad + "|";
            temp += this.siCveEstatus.ToString() + "|";
            temp += this.dFecha.ToShortDateString() + "|";
            temp += this.sCveEsquema;
			return temp ;

        }
        #endregion
        #endregion
    }
}

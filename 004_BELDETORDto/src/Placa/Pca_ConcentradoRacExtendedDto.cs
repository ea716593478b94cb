/*
 * Holds one row: a key, a day number and name, a date, the values lac1 and lac2, and six numbered
 * groups of decimals. Groups 1 to 3 each have des, cold, com, colv and mer values; groups 4 to 6
 * add colr and colr_2. A row is built empty, from all 42 values in a fixed order, or copied from
 * another row. Each value is then read or replaced through its property, and ToString flattens the
 * row into one "|"-separated line.
 */
namespace BELDETOR.Dto.Placa
{
    using System;

    #region Busquedas


    /// <summary>
    /// Has no base type and no checks: every setter takes any value, including negatives and a null
    /// name, and nothing keeps the day number, day name and date consistent with each other.
    /// </summary>
    public class Pca_ConcentradoRacExtendedDto
    {

        #region Miembros
        /// <summary>
        /// id and idia start at 0, so a row built with the parameterless constructor has key 0
        /// until iIdRenglon is set.
        /// </summary>
        private int id = 0;
        private int idia = 0;
        private string nomdia = "";
        /// <summary>
        /// This initializer runs for every instance and reads the local clock, even when a
        /// constructor then overwrites the date; a row made with the parameterless constructor is
        /// stamped with its creation time, not midnight.
        /// </summary>
        private DateTime dfecha = System.DateTime.Now;
        /// <summary>
        /// The 0.0m literal carries one decimal place and decimal keeps that scale, so an untouched
        /// value prints as "0.0" in a culture using "." rather than as "0".
        /// </summary>
        private decimal nlac1 = 0.0m;
        private decimal nlac2 = 0.0m;
        private decimal ndes1 = 0.0m;
        private decimal ncold1 = 0.0m;
        private decimal ncom1 = 0.0m;
        private decimal ncolv1 = 0.0m;
        private decimal nmer1 = 0.0m;
        private decimal ndes2 = 0.0m;
        private decimal ncold2 = 0.0m;
        private decimal ncom2 = 0.0m;
        private decimal ncolv2 = 0.0m;
        private decimal nmer2 = 0.0m;
        private decimal ndes3 = 0.0m;
        private decimal ncold3 = 0.0m;
        private decimal ncom3 = 0.0m;
        private decimal ncolv3 = 0.0m;
        private decimal nmer3 = 0.0m;
        private decimal ndes4 = 0.0m;
        private decimal ncold4 = 0.0m;
        private decimal ncom4 = 0.0m;
        private decimal ncolv4 = 0.0m;
        private decimal nmer4 = 0.0m;
        /// <summary>
        /// Only groups 4, 5 and 6 have the colr and colr_2 pair; groups 1 to 3 end at mer.
        /// </summary>
        private decimal ncolr4 = 0.0m;
        private decimal ncolr4_2 = 0.0m;
        private decimal ndes5 = 0.0m;
        private decimal ncold5 = 0.0m;
        private decimal ncom5 = 0.0m;
        private decimal ncolv5 = 0.0m;
        private decimal nmer5 = 0.0m;
        private decimal ncolr5 = 0.0m;
        private decimal ncolr5_2 = 0.0m;
        private decimal ndes6 = 0.0m;
        private decimal ncold6 = 0.0m;
        private decimal ncom6 = 0.0m;
        private decimal ncolv6 = 0.0m;
        private decimal nmer6 = 0.0m;
        private decimal ncolr6 = 0.0m;
        private decimal ncolr6_2 = 0.0m;

        #endregion

        #region Constructores

        /// <summary>
        /// Leaves every field at its initializer value: zeros, an empty day name and the current
        /// time.
        /// </summary>
        public Pca_ConcentradoRacExtendedDto()
        { }
        /// <summary>
        /// Takes all 42 values by position: key, day number, day name, date, lac1, lac2, then
        /// groups 1 to 3 as des, cold, com, colv, mer, and groups 4 to 6 with colr and colr_2
        /// appended. All but four parameters are decimal, so two values passed in the wrong order
        /// still compile and are stored without complaint.
        /// </summary>
        public Pca_ConcentradoRacExtendedDto(int id, int idia, string nomdia, DateTime dfecha, decimal nlac1, decimal nlac2, decimal ndes1, decimal ncold1, decimal ncom1, decimal ncolv1, decimal nmer1, decimal ndes2, decimal ncold2, decimal ncom2, decimal ncolv2, decimal nmer2, decimal ndes3, decimal ncold3, decimal ncom3, decimal ncolv3, decimal nmer3, decimal ndes4, decimal ncold4, decimal ncom4, decimal ncolv4, decimal nmer4, decimal ncolr4, decimal ncolr4_2, decimal ndes5, decimal ncold5, decimal ncom5, decimal ncolv5, decimal nmer5, decimal ncolr5, decimal ncolr5_2
, decimal ndes6, decimal ncold6, decimal ncom6, decimal ncolv6, decimal nmer6, decimal ncolr6, decimal ncolr6_2)
        {
            this.id = id;
            this.idia = idia;
            this.nomdia = nomdia;
            this.dfecha = dfecha;
            this.nlac1 = nlac1;
            this.nlac2 = nlac2;
            this.ndes1 = ndes1;
            this.ncold1 = ncold1;
            this.ncom1 = ncom1;
            this.ncolv1 = ncolv1;
            this.nmer1 = nmer1;
            this.ndes2 = ndes2;
            this.ncold2 = ncold2;
            this.ncom2 = ncom2;
            this.ncolv2 = ncolv2;
            this.nmer2 = nmer2;
            this.ndes3 = ndes3;
            this.ncold3 = ncold3;
            this.ncom3 = ncom3;
            this.ncolv3 = ncolv3;
            this.nmer3 = nmer3;
            this.ndes4 = ndes4;
            this.ncold4 = ncold4;
            this.ncom4 = ncom4;
            this.ncolv4 = ncolv4;
            this.nmer4 = nmer4;
            this.ncolr4 = ncolr4;
            this.ncolr4_2 = ncolr4_2;
            this.ndes5 = ndes5;
            this.ncold5 = ncold5;
            this.ncom5 = ncom5;
            this.ncolv5 = ncolv5;
            this.nmer5 = nmer5;
            this.ncolr5 = ncolr5;
            this.ncolr5_2 = ncolr5_2;
            this.ndes6 = ndes6;
            this.ncold6 = ncold6;
            this.ncom6 = ncom6;
            this.ncolv6 = ncolv6;
            this.nmer6 = nmer6;
            this.ncolr6 = ncolr6;
            this.ncolr6_2 = ncolr6_2;
        }
        /// <summary>
        /// Copies all 42 fields; each is a value type or a string, so a later change to either row
        /// does not affect the other. A null source throws NullReferenceException on the first
        /// read.
        /// </summary>
        public Pca_ConcentradoRacExtendedDto(Pca_ConcentradoRacExtendedDto dto)
        {
            this.id = dto.id;
            this.idia = dto.idia;
            this.nomdia = dto.nomdia;
            this.dfecha = dto.dfecha;
            this.nlac1 = dto.nlac1;
            this.nlac2 = dto.nlac2;
            this.ndes1 = dto.ndes1;
            this.ncold1 = dto.ncold1;
            this.ncom1 = dto.ncom1;
            this.ncolv1 = dto.ncolv1;
            this.nmer1 = dto.nmer1;
            this.ndes2 = dto.ndes2;
            this.ncold2 = dto.ncold2;
            this.ncom2 = dto.ncom2;
            this.ncolv2 = dto.ncolv2;
            this.nmer2 = dto.nmer2;
            this.ndes3 = dto.ndes3;
            this.ncold3 = dto.ncold3;
            this.ncom3 = dto.ncom3;
            this.ncolv3 = dto.ncolv3;
            this.nmer3 = dto.nmer3;
            this.ndes4 = dto.ndes4;
            this.ncold4 = dto.ncold4;
            this.ncom4 = dto.ncom4;
            this.ncolv4 = dto.ncolv4;
            this.nmer4 = dto.nmer4;
            this.ncolr4 = dto.ncolr4;
            this.ncolr4_2 = dto.ncolr4_2;
            this.ndes5 = dto.ndes5;
            this.ncold5 = dto.ncold5;
            this.ncom5 = dto.ncom5;
            this.ncolv5 = dto.ncolv5;
            this.nmer5 = dto.nmer5;
            this.ncolr5 = dto.ncolr5;
            this.ncolr5_2 = dto.ncolr5_2;
            this.ndes6 = dto.ndes6;
            this.ncold6 = dto.ncold6;
            this.ncom6 = dto.ncom6;
            this.ncolv6 = dto.ncolv6;
            this.nmer6 = dto.nmer6;
            this.ncolr6 = dto.ncolr6;
            this.ncolr6_2 = dto.ncolr6_2;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// The public name differs from the field it wraps (id); code outside this class sees only
        /// property names, so renaming a property breaks callers that use the old name even though
        /// the field stays the same.
        /// </summary>
        public int iIdRenglon
        {
            get { return this.id; }
            set { this.id = value; }
        }
        public int iDia
        {
            get { return this.idia; }
            set { this.idia = value; }
        }
        /// <summary>
        /// nomdia starts empty, but a null assigned here is kept; ToString then writes an empty
        /// segment for it.
        /// </summary>
        public string sDia
        {
            get { return this.nomdia; }
            set { this.nomdia = value; }
        }
        /// <summary>
        /// Keeps whatever DateTime Kind the caller supplies; only the field initializer's default
        /// is known to be local time.
        /// </summary>
        public DateTime dFecha
        {
            get { return this.dfecha; }
            set { this.dfecha = value; }
        }
        /// <summary>
        /// nLac1 and nLac2 stand alone with no group number beyond their suffix; the numbered
        /// groups start at nDes1.
        /// </summary>
        public decimal nLac1
        {
            get { return this.nlac1; }
            set { this.nlac1 = value; }
        }
        public decimal nLac2
        {
            get { return this.nlac2; }
            set { this.nlac2 = value; }
        }
        /// <summary>
        /// Each group n is exposed as nDesn, nColdn, nComn, nColvn and nMern, in the same order as
        /// the constructor parameters.
        /// </summary>
        public decimal nDes1
        {
            get { return this.ndes1; }
            set { this.ndes1 = value; }
        }
        public decimal nCold1
        {
            get { return this.ncold1; }
            set { this.ncold1 = value; }
        }
        public decimal nCom1
        {
            get { return this.ncom1; }
            set { this.ncom1 = value; }
        }
        public decimal nColv1
        {
            get { return this.ncolv1; }
            set { this.ncolv1 = value; }
        }
        public decimal nMer1
        {
            get { return this.nmer1; }
            set { this.nmer1 = value; }
        }
        public decimal nDes2
        {
            get { return this.ndes2; }
            set { this.ndes2 = value; }
        }
        public decimal nCold2
        {
            get { return this.ncold2; }
            set { this.ncold2 = value; }
        }
        public decimal nCom2
        {
            get { return this.ncom2; }
            set { this.ncom2 = value; }
        }
        public decimal nColv2
        {
            get { return this.ncolv2; }
            set { this.ncolv2 = value; }
        }
        public decimal nMer2
        {
            get { return this.nmer2; }
            set { this.nmer2 = value; }
        }
        public decimal nDes3
        {
            get { return this.ndes3; }
            set { this.ndes3 = value; }
        }
        public decimal nCold3
        {
            get { return this.ncold3; }
            set { this.ncold3 = value; }
        }
        public decimal nCom3
        {
            get { return this.ncom3; }
            set { this.ncom3 = value; }
        }
        public decimal nColv3
        {
            get { return this.ncolv3; }
            set { this.ncolv3 = value; }
        }
        public decimal nMer3
        {
            get { return this.nmer3; }
            set { this.nmer3 = value; }
        }
        public decimal nDes4
        {
            get { return this.ndes4; }
            set { this.ndes4 = value; }
        }
        public decimal nCold4
        {
            get { return this.ncold4; }
            set { this.ncold4 = value; }
        }
        public decimal nCom4
        {
            get { return this.ncom4; }
            set { this.ncom4 = value; }
        }
        public decimal nColv4
        {
            get { return this.ncolv4; }
            set { this.ncolv4 = value; }
        }
        public decimal nMer4
        {
            get { return this.nmer4; }
            set { this.nmer4 = value; }
        }
        /// <summary>
        /// From group 4 on, each group adds nColrn and nColrn_2 after nMern.
        /// </summary>
        public decimal nColr4
        {
            get { return this.ncolr4; }
            set { this.ncolr4 = value; }
        }
        public decimal nColr4_2
        {
            get { return this.ncolr4_2; }
            set { this.ncolr4_2 = value; }
        }
        /// <summary>
        /// Group 5 mirrors group 4 member for member, and group 6 mirrors group 5.
        /// </summary>
        public decimal nDes5
        {
            get { return this.ndes5; }
            set { this.ndes5 = value; }
        }
        public decimal nCold5
        {
            get { return this.ncold5; }
            set { this.ncold5 = value; }
        }
        public decimal nCom5
        {
            get { return this.ncom5; }
            set { this.ncom5 = value; }
        }
        public decimal nColv5
        {
            get { return this.ncolv5; }
            set { this.ncolv5 = value; }
        }
        public decimal nMer5
        {
            get { return this.nmer5; }
            set { this.nmer5 = value; }
        }
        public decimal nColr5
        {
            get { return this.ncolr5; }
            set { this.ncolr5 = value; }
        }
        public decimal nColr5_2
        {
            get { return this.ncolr5_2; }
            set { this.ncolr5_2 = value; }
        }
        public decimal nDes6
        {
            get { return this.ndes6; }
            set { this.ndes6 = value; }
        }
        public decimal nCold6
        {
            get { return this.ncold6; }
            set { this.ncold6 = value; }
        }
        public decimal nCom6
        {
            get { return this.ncom6; }
            set { this.ncom6 = value; }
        }
        public decimal nColv6
        {
            get { return this.ncolv6; }
            set { this.ncolv6 = value; }
        }
        public decimal nMer6
        {
            get { return this.nmer6; }
            set { this.nmer6 = value; }
        }
        public decimal nColr6
        {
            get { return this.ncolr6; }
            set { this.ncolr6 = value; }
        }
        public decimal nColr6_2
        {
            get { return this.ncolr6_2; }
            set { this.ncolr6_2 = value; }
        }
        #endregion

        #region Métodos
        /// <summary>
        /// Appends each value followed by "|", in the order key, day number, day name, date, lac1,
        /// lac2, then des, com, colv and mer for groups 1 to 3, and des, com, colv, mer, colr and
        /// colr_2 for groups 4 to 6. That makes 36 values after the type name, 37 segments in all,
        /// and the string always ends with "|".
        /// </summary>
        public override string ToString()
        {
            var mensaje = "";
            // The base is object, so the text begins with the full type name. For a new row it
            // starts "BELDETOR.Dto.Placa.Pca_ConcentradoRacExtendedDto|0|0||", followed by the
            // creation time.
            mensaje = mensaje + base.ToString() + "|";
            mensaje = mensaje + id.ToString() + "|";
            mensaje = mensaje + idia.ToString() + "|";
            mensaje = mensaje + nomdia + "|";
            // DateTime.ToString uses the current culture, so the format of this segment depends on
            // the machine's culture settings.
            mensaje = mensaje + dfecha.ToString() + "|";
            // decimal.ToString also follows the current culture and keeps the stored scale: 12.50m
            // prints "12.50" under a "." culture and "12,50" under a "," culture, and neither
            // separator splits a segment.
            mensaje = mensaje + nlac1.ToString() + "|";
            mensaje = mensaje + nlac2.ToString() + "|";
            mensaje = mensaje + ndes1.ToString() + "|";
            mensaje = mensaje + ncom1.ToString() + "|";
            mensaje = mensaje + ncolv1.ToString() + "|";
            mensaje = mensaje + nmer1.ToString() + "|";
            mensaje = mensaje + ndes2.ToString() + "|";
            mensaje = mensaje + ncom2.ToString() + "|";
            mensaje = mensaje + ncolv2.ToString() + "|";
            mensaje = mensaje + nmer2.ToString() + "|";
            mensaje = mensaje + ndes3.ToString() + "|";
            mensaje = mensaje + ncom3.ToString() + "|";
            mensaje = mensaje + ncolv3.ToString() + "|";
            mensaje = mensaje + nmer3.ToString() + "|";
            mensaje = mensaje + ndes4.ToString() + "|";
            mensaje = mensaje + ncom4.ToString() + "|";
            mensaje = mensaje + ncolv4.ToString() + "|";
            mensaje = mensaje + nmer4.ToString() + "|";
            mensaje = mensaje + ncolr4.ToString() + "|";
            mensaje = mensaje + ncolr4_2.ToString() + "|";
            mensaje = mensaje + ndes5.ToString() + "|";
            mensaje = mensaje + ncom5.ToString() + "|";
            mensaje = mensaje + ncolv5.ToString() + "|";
            mensaje = mensaje + nmer5.ToString() + "|";
            mensaje = mensaje + ncolr5.ToString() + "|";
            mensaje = mensaje + ncolr5_2.ToString() + "|";
            mensaje = mensaje + ndes6.ToString() + "|";
            mensaje = mensaje + ncom6.ToString() + "|";
            mensaje = mensaje + ncolv6.ToString() + "|";
            mensaje = mensaje + nmer6.ToString() + "|";
            mensaje = mensaje + ncolr6.ToString() + "|";
            mensaje = mensaje + ncolr6_2.ToString() + "|";
            // Because of the trailing "|", splitting this text on "|" yields 38 items for 37
            // segments, the last one empty, unless the day name itself contains "|".
            return mensaje;
        }
        #endregion




    }
    #endregion
}

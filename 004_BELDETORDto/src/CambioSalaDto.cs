/*
 * Holds one record of nine values: four free strings, three key strings, an int and a date, all
 * related to a child and a room assignment by their names. It can be built empty, from all nine
 * values, or copied from another instance. ToString renders the base class text and then each
 * value in declaration order, separated by '|'.
 */
using System;

namespace BELDETOR.Dto 
{
    public class CambioSalaDto : AbstractDto
    {
        private string scurpNino = "";
        private string smesIngreso = "";
        private int ispid = 0;
        private string scveNumeroSala = "";
        private string scveNumeroUnidad = "";
        private string scveDelegacion = "";
        private string scveTurno = "";
        /// <summary>
        /// Initialized to DateTime.Now, so an empty-constructed instance reports its own creation
        /// time as the birth date until the caller sets it.
        /// </summary>
        private DateTime dfechaNacimiento = System.DateTime.Now;
        private string snombre = "";


        /// <summary>
        /// Keeps the field initializers: empty strings, zero for the int and the current time for
        /// the date.
        /// </summary>
        public CambioSalaDto()
            : base()
        {
        }


        /// <summary>
        /// Copies the nine arguments in the same order as the fields. Nothing is validated, so null
        /// or empty strings and any date are kept as passed.
        /// </summary>
        public CambioSalaDto(string scurpNino, string smesIngreso, int ispid, string scveNumeroSala, string scveNumeroUnidad, string scveDelegacion, string scveTurno, DateTime dfechaNacimiento, string snombre)
        {
            this.scurpNino = scurpNino;
            this.smesIngreso = smesIngreso;
            this.ispid = ispid;
            this.scveNumeroSala = scveNumeroSala;
            this.scveNumeroUnidad = scveNumeroUnidad;
            this.scveDelegacion = scveDelegacion;
            this.scveTurno = scveTurno;
            this.dfechaNacimiento = dfechaNacimiento;
            this.snombre = snombre;
        }

        /// <summary>
        /// Copies the nine private fields of the given instance. Strings are immutable, so sharing
        /// their references is harmless. Base-class state comes from AbstractDto's parameterless
        /// constructor rather than from the source instance, and a null argument throws
        /// NullReferenceException.
        /// </summary>
        public CambioSalaDto(CambioSalaDto Dto)
        {
            this.scurpNino = Dto.scurpNino;
            this.smesIngreso = Dto.smesIngreso;
            this.ispid = Dto.ispid;
            this.scveNumeroSala = Dto.scveNumeroSala;
            this.scveNumeroUnidad = Dto.scveNumeroUnidad;
            this.scveDelegacion = Dto.scveDelegacion;
            this.scveTurno = Dto.scveTurno;
            this.dfechaNacimiento = Dto.dfechaNacimiento;
            this.snombre = Dto.snombre;
        }

        public string sCURPNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public string sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }

        public int iSpid
        {
            get { return ispid; }
            set { ispid = value; }
        }

        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        public string sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { scveNumeroUnidad = value; }
        }

        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        public string sCveTurno
        {
            get { return scveTurno; }
            set { scveTurno = value; }
        }

        public DateTime dFechaNacimiento
        {
            get { return dfechaNacimiento; }
            set { dfechaNacimiento = value; }
        }

        public string sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        /// <summary>
        /// Produces a pipe-delimited line with a trailing '|'. With curp "X", month "01", id 7,
        /// room "2", unit "10", delegation "3", shift "M", a date and name "Ana", the text after
        /// the base part is "X|01|7|2|10|3|M|&lt;date&gt;|Ana|". A null string yields an empty
        /// segment between pipes.
        /// </summary>
        public override string ToString()
        {
            string skey = "";
            skey += base.ToString();
            skey += (sCURPNino) + "|";
            skey += (sMesIngreso) + "|";
            skey += (iSpid) + "|";
            skey += (sCveNumeroSala) + "|";
            skey += (sCveNumeroUnidad) + "|";
            skey += (sCveDelegacion) + "|";
            skey += (sCveTurno) + "|";
            skey += (dFechaNacimiento) + "|";
            skey += (sNombre) + "|";
            return skey;
        }
    }
}

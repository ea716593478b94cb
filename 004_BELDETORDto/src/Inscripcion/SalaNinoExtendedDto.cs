/*
 * Extends SalaNinoDto with twenty-five more values: four DateTimes, a short, five ints (two of
 * them nullable), a bool and fourteen strings. The only logic it adds is copying and printing.
 * ToString emits SalaNinoDto's text first and then each extra value in a fixed order, so anything
 * that parses the output depends on the field order of both classes.
 */
using System;

namespace BELDETOR.Dto.Inscripcion
{
    /// <summary>
    /// Adds to a room assignment the child's details, the next and previous room keys, the closing
    /// year and month, and the proposed rooms. It lives in BELDETOR.Dto.Inscripcion but inherits from
    /// BELDETOR.Dto.SalaNinoDto, which resolves because enclosing namespaces are searched.
    /// </summary>
    public class SalaNinoExtendedDto : SalaNinoDto
    {
        /// <summary>
        /// Each DateTime default is DateTime.Now read when the object is built. A blank instance
        /// therefore carries its local creation time, not DateTime.MinValue, and two blank
        /// instances made at different moments differ.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;
        private String sdescripcion = "";
        private DateTime dfechaInscripcion = DateTime.Now;
        private short icveEstatus = 0;
        private String snombreMenor = "";
        private String sdescripcionTurno = "";
        private String scveNumeroSalaSig = "";
        private String sdescSalaSig = "";
        private String scveNumeroSalaAnt = "";
        /// <summary>
        /// sfechaCambioSala is a string, not a DateTime, so its format is whatever the caller
        /// stores, and ToString prints it unchanged.
        /// </summary>
        private String sfechaCambioSala = "";
        private int ianioCierre = 0;
        private int imesCierre = 0;
        /// <summary>
        /// Both nullable ints start at 0, not null; they hold null only if a caller sets it.
        /// </summary>
        private int? igeneroA = 0;
        private int? igeneroB = 0;
        /// <summary>
        /// The only flag here starts true, not false.
        /// </summary>
        private bool bexisteSala = true;
        private DateTime dultimodiames = DateTime.Now;
        private String scvesalaporasignar = "";
        private String scveultimasalaconcapacidad = "";
        private String ssalapc = "";
        private String ssalapropuesta = "";
        private String ssalapropuesta2 = "";
        private String smessiguiente = "";
        private String scvesalapropuesta = "";
        private DateTime dfechaingresosala = DateTime.Now;
        private int iparametroCalculaSala = 0;

        /// <summary>
        /// Leaves every own field at its default, and SalaNinoDto's parameterless constructor
        /// supplies the inherited defaults.
        /// </summary>
        public SalaNinoExtendedDto() { }

        /// <summary>
        /// SalaNinoDto's parameterless constructor builds the base part first. Then all twenty-five
        /// own fields and seven inherited properties are copied from dto. sCveLocalidad,
        /// sCveEsquema and bEnviar are not in that list, so the copy holds "", "" and false there.
        /// A null dto throws NullReferenceException.
        /// </summary>
        public SalaNinoExtendedDto(SalaNinoExtendedDto dto)
        {
            this.dfechaNacimiento = dto.dfechaNacimiento;
            this.sdescripcion = dto.sdescripcion;
            this.dfechaInscripcion = dto.dfechaInscripcion;
            this.icveEstatus = dto.icveEstatus;
            this.snombreMenor = dto.snombreMenor;
            this.sdescripcionTurno = dto.sdescripcionTurno;
            this.scveNumeroSalaSig = dto.scveNumeroSalaSig;
            this.sdescSalaSig = dto.sdescSalaSig;
            this.scveNumeroSalaAnt = dto.scveNumeroSalaAnt;
            this.sfechaCambioSala = dto.sfechaCambioSala;
            this.ianioCierre = dto.ianioCierre;
            this.imesCierre = dto.imesCierre;
            this.igeneroA = dto.igeneroA;
            this.igeneroB = dto.igeneroB;
            this.bexisteSala = dto.bexisteSala;
            this.dultimodiames = dto.dultimodiames;
            this.scvesalaporasignar = dto.scvesalaporasignar;
            this.scveultimasalaconcapacidad = dto.scveultimasalaconcapacidad;
            this.ssalapc = dto.ssalapc;
            this.ssalapropuesta = dto.ssalapropuesta;
            this.ssalapropuesta2 = dto.ssalapropuesta2;
            this.dfechaingresosala = dto.dfechaingresosala;
            this.smessiguiente = dto.smessiguiente;
            this.scvesalapropuesta = dto.scvesalapropuesta;

            this.sCURPNino = dto.sCURPNino;
            this.sCveTurno = dto.sCveTurno;
            this.sMesIngreso = dto.sMesIngreso;
            this.sCveNumeroSala = dto.sCveNumeroSala;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.dFechaRegistro = dto.dFechaRegistro;
            // Every assignment here is independent, so copying this value after the inherited ones
            // has no effect on the result.
            this.iparametroCalculaSala = dto.iparametroCalculaSala;
        }

        public DateTime dFechaNacimiento
        {
            get { return dfechaNacimiento; }
            set { dfechaNacimiento = value; }
        }

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public DateTime dFechaInscripcion
        {
            get { return dfechaInscripcion; }
            set { dfechaInscripcion = value; }
        }

        public short iCveEstatus
        {
            get { return icveEstatus; }
            set { icveEstatus = value; }
        }

        public String sNombreMenor
        {
            get { return snombreMenor; }
            set { snombreMenor = value; }
        }

        public String sDescripcionTurno
        {
            get { return sdescripcionTurno; }
            set { sdescripcionTurno = value; }
        }

        public String sCveNumeroSalaSig
        {
            get { return scveNumeroSalaSig; }
            set { scveNumeroSalaSig = value; }
        }

        public String sDescSalaSig
        {
            get { return sdescSalaSig; }
            set { sdescSalaSig = value; }
        }

        public String sCveNumeroSalaAnt
        {
            get { return scveNumeroSalaAnt; }
            set { scveNumeroSalaAnt = value; }
        }

        public String sFechaCambioSala
        {
            get { return sfechaCambioSala; }
            set { sfechaCambioSala = value; }
        }

        public int iAnioCierre
        {
            get { return ianioCierre; }
            set { ianioCierre = value; }
        }

        public int iMesCierre
        {
            get { return imesCierre; }
            set { imesCierre = value; }
        }

        public int? iGeneroA
        {
            get { return igeneroA; }
            set { igeneroA = value; }
        }

        public int? iGeneroB
        {
            get { return igeneroB; }
            set { igeneroB = value; }
        }

        public bool bExisteSala
        {
            get { return bexisteSala; }
            set { bexisteSala = value; }
        }

        /// <summary>
        /// This property's spelling differs from its field dultimodiames, so a search for one name
        /// misses the other.
        /// </summary>
        public DateTime dUltimodDiaMes
        {
            get { return dultimodiames; }
            set { dultimodiames = value; }
        }

        public String sCveSalaPorAsignar
        {
            get { return scvesalaporasignar; }
            set { scvesalaporasignar = value; }
        }

        public String sCveUltimaSalaConcapacidad
        {
            get { return scveultimasalaconcapacidad; }
            set { scveultimasalaconcapacidad = value; }
        }

        public String sSalaPC
        {
            get { return ssalapc; }
            set { ssalapc = value; }
        }

        public String sSalaPropuesta
        {
            get { return ssalapropuesta; }
            set { ssalapropuesta = value; }
        }

        public String sSalaPropuesta2
        {
            get { return ssalapropuesta2; }
            set { ssalapropuesta2 = value; }
        }

        public DateTime dFechaIngresoSala
        {
            get { return dfechaingresosala; }
            set { dfechaingresosala = value; }
        }

        public String sMesSiguiente
        {
            get { return smessiguiente; }
            set { smessiguiente = value; }
        }

        public String sCveSalaPropuesta
        {
            get { return scvesalapropuesta; }
            set { scvesalapropuesta = value; }
        }

        public int iParametroCalculaSala
        {
            get { return iparametroCalculaSala; }
            set { iparametroCalculaSala = value; }
        }

        /// <summary>
        /// Dates use DateTime.ToString with the current culture, and the explicit .ToString() on
        /// dUltimodDiaMes gives the same text as the implicit calls. A null iGeneroA or iGeneroB
        /// prints as nothing before its pipe, and the bool prints as True or False. For example,
        /// iGeneroA null, iGeneroB 2 and bexisteSala true produce "|2|True|".
        /// </summary>
        public override string ToString()
        {
            String cadena = "";

            // SalaNinoDto.ToString itself starts with AbstractDto's text and writes eight values.
            // The twenty-five values here follow them with no marker between the two parts.
            cadena += base.ToString();
            cadena += this.dFechaNacimiento + "|";
            cadena += this.sDescripcion + "|";
            cadena += this.dFechaInscripcion + "|";
            cadena += this.iCveEstatus + "|";
            cadena += this.sNombreMenor + "|";
            cadena += this.sDescripcionTurno + "|";
            cadena += this.sCveNumeroSalaSig + "|";
            cadena += this.sDescSalaSig + "|";
            cadena += this.sCveNumeroSalaAnt + "|";
            cadena += this.sFechaCambioSala + "|";
            cadena += this.iAnioCierre + "|";
            cadena += this.iMesCierre + "|";
            cadena += this.iGeneroA + "|";
            cadena += this.iGeneroB + "|";
            cadena += this.bexisteSala + "|";
            cadena += this.dUltimodDiaMes.ToString() + "|";
            cadena += this.sCveSalaPorAsignar + "|";
            cadena += this.sCveUltimaSalaConcapacidad + "|";
            cadena += this.sSalaPC + "|";
            cadena += this.sSalaPropuesta + "|";
            cadena += this.sSalaPropuesta2 + "|";
            cadena += this.dFechaIngresoSala + "|";
            cadena += this.sMesSiguiente + "|";
            cadena += this.sCveSalaPropuesta + "|";
            // This is the last value, so a full string ends with its number and a trailing pipe,
            // for example "0|" for a blank instance.
            cadena += this.iParametroCalculaSala + "|";
            return cadena;
        }
    }
}

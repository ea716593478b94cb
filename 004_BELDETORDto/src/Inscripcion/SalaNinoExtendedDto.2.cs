/*
 * Extends SalaNinoDto with dates, status, names, next and previous room keys, closing year and
 * month, two nullable counters and a set of room-proposal values. Every added property is a thin
 * wrapper over a private field whose initializer is non-null. A parameterless instance therefore
 * starts with empty strings, zeros, bExisteSala true and every date set to the moment of
 * construction. The copy constructor clones those fields plus seven inherited members. ToString
 * appends them as pipe-terminated segments after the base text.
 */
using System;
using BELDETOR.Dto.Catalogo;

namespace BELDETOR.Dto.Inscripcion
{
    public class SalaNinoExtendedDto
        : SalaNinoDto
    {

        /// <summary>
        /// Initialized from DateTime.Now when the object is built, so a fresh instance carries its
        /// creation time rather than DateTime.MinValue; the same holds for the other DateTime
        /// fields of this class.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;

        private String sdescripcion = "";
        private DateTime dfechaInscripcion = DateTime.Now;
        private short icveEstatus = 0;
        private String snombreMenor = "";
        private String sdescripcionTurno = "";

        //Búsqueda por Sala
        private String scveNumeroSalaSig = "";
        private String sdescSalaSig = "";
        private String scveNumeroSalaAnt = "";
        private String sfechaCambioSala = "";

        //Búsqueda porUnidad
        private int ianioCierre = 0;
        private int imesCierre = 0;
        /// <summary>
        /// Nullable but initialized to 0, so it is null only if a caller assigns null; iGeneroB
        /// behaves the same way.
        /// </summary>
        private Int32? igeneroA = 0;
        private Int32? igeneroB = 0;

        //Máquina de estados
        private Boolean bexisteSala = true;

        private DateTime dultimodiames = DateTime.Now;
        private String scvesalaporasignar = "";
        private String scveultimasalaconcapacidad = "";
        private String ssalapc = "";
        private String ssalapropuesta = "";
        private String ssalapropuesta2 = "";

        private String smessiguiente = "";
        private String scvesalapropuesta = "";

        private DateTime dfechaingresosala = DateTime.Now;

        //Máquina de estados por sala propuesta
        private int iparametroCalculaSala = 0;

        /// <summary>
        /// Leaves every field at its initializer value; the base class's parameterless constructor
        /// runs first.
        /// </summary>
        public SalaNinoExtendedDto()
        {

        }

        /// <summary>
        /// Copies every field declared in this class from dto, then seven inherited members through
        /// their names. Because no base(...) call is made, any other inherited state keeps what the
        /// base parameterless constructor set. A null dto throws NullReferenceException at the
        /// first read. Private fields of dto are reachable because it is the same class.
        /// </summary>
        public SalaNinoExtendedDto(SalaNinoExtendedDto dto)
        {
            dfechaNacimiento = dto.dfechaNacimiento;

            sdescripcion = dto.sdescripcion;
            dfechaInscripcion = dto.dfechaInscripcion;
            icveEstatus = dto.icveEstatus;
            snombreMenor = dto.snombreMenor;
            sdescripcionTurno = dto.sdescripcionTurno;

            //Búsqueda por Sala
            scveNumeroSalaSig = dto.scveNumeroSalaSig;
            sdescSalaSig = dto.sdescSalaSig;
            scveNumeroSalaAnt = dto.scveNumeroSalaAnt;
            sfechaCambioSala = dto.sfechaCambioSala;

            //Búsqueda porUnidad
            ianioCierre = dto.ianioCierre;
            imesCierre = dto.imesCierre;
            igeneroA = dto.igeneroA;
            igeneroB = dto.igeneroB;

            //Máquina de estados
            bexisteSala = dto.bexisteSala;

            dultimodiames = dto.dultimodiames;
            scvesalaporasignar = dto.scvesalaporasignar;
            scveultimasalaconcapacidad = dto.scveultimasalaconcapacidad;
            ssalapc = dto.ssalapc;
            ssalapropuesta = dto.ssalapropuesta;
            ssalapropuesta2 = dto.ssalapropuesta2;

            dfechaingresosala = dto.dfechaingresosala;
            smessiguiente = dto.smessiguiente;
            scvesalapropuesta = dto.scvesalapropuesta;

            // From here on the members are inherited, not declared in this class; only these seven
            // are carried over from dto.
            sCURPNino = dto.sCURPNino;
            
            sCveTurno = dto.sCveTurno;
            sMesIngreso = dto.sMesIngreso;
            sCveNumeroSala = dto.sCveNumeroSala;
            sCveNumeroUnidad = dto.sCveNumeroUnidad;
            sCveDelegacion = dto.sCveDelegacion;
            dFechaRegistro = dto.dFechaRegistro;

            iparametroCalculaSala = dto.iparametroCalculaSala;

        }
        /// <summary>
        /// Each property below reads and writes its backing field directly, with no validation or
        /// conversion, so a string property can hold null even though its field starts as an empty
        /// string.
        /// </summary>
        public DateTime dFechaNacimiento { get => dfechaNacimiento; set => dfechaNacimiento = value; }
        public String sDescripcion { get => sdescripcion; set => sdescripcion = value; }
        public DateTime dFechaInscripcion { get => dfechaInscripcion; set => dfechaInscripcion = value; }
        public short iCveEstatus { get => icveEstatus; set => icveEstatus = value; }
        public String sNombreMenor { get => snombreMenor; set => snombreMenor = value; }
        public String sDescripcionTurno { get => sdescripcionTurno; set => sdescripcionTurno = value; }

        //Búsqueda por Sala
        public String sCveNumeroSalaSig { get => scveNumeroSalaSig; set => scveNumeroSalaSig = value; }
        public String sDescSalaSig { get => sdescSalaSig; set => sdescSalaSig = value; }
        public String sCveNumeroSalaAnt { get => scveNumeroSalaAnt; set => scveNumeroSalaAnt = value; }
        public String sFechaCambioSala { get => sfechaCambioSala; set => sfechaCambioSala = value; }

        //Búsqueda porUnidad
        public int iAnioCierre { get => ianioCierre; set => ianioCierre = value; }
        public int iMesCierre { get => imesCierre; set => imesCierre = value; }
        public Int32? iGeneroA { get => igeneroA; set => igeneroA = value; }
        public Int32? iGeneroB { get => igeneroB; set => igeneroB = value; }

        //Máquina de estados
        public Boolean bExisteSala { get => bexisteSala; set => bexisteSala = value; }
        public DateTime dUltimodDiaMes { get => dultimodiames; set => dultimodiames = value; }
        public String sCveSalaPorAsignar { get => scvesalaporasignar; set => scvesalaporasignar = value; }
        public String sCveUltimaSalaConcapacidad { get => scveultimasalaconcapacidad; set => scveultimasalaconcapacidad = value; }
        public String sSalaPC { get => ssalapc; set => ssalapc = value; }
        public String sSalaPropuesta { get => ssalapropuesta; set => ssalapropuesta = value; }
        public String sSalaPropuesta2 { get => ssalapropuesta2; set => ssalapropuesta2 = value; }
        public DateTime dFechaIngresoSala { get => dfechaingresosala; set => dfechaingresosala = value; }

        public string sMesSiguiente { get => smessiguiente; set => smessiguiente = value; }
        public string sCveSalaPropuesta { get => scvesalapropuesta; set => scvesalapropuesta = value; }

       public int iParametroCalculaSala { get => iparametroCalculaSala; set => iparametroCalculaSala = value; }

        /// <summary>
        /// Builds a pipe-delimited dump: the base ToString text first, with no separator added
        /// after it, then 25 members of this class in a fixed order, each followed by '|'. The
        /// order differs from the field declaration order, so keep it unchanged for anything that
        /// reads segments by position.
        /// </summary>
        public override string ToString()
        {
            String sDto = "";
            // The base text is placed first; moving it would shift the position of every segment
            // that follows.
            sDto = sDto + base.ToString();
            // DateTime.ToString() with no format uses the current culture, so the text of every
            // date segment depends on machine settings.
            sDto = sDto + dFechaNacimiento.ToString() + "|";
            sDto = sDto + sDescripcion + "|";
            sDto = sDto + dFechaInscripcion.ToString() + "|";
            sDto = sDto + iCveEstatus.ToString() + "|";
            sDto = sDto + sNombreMenor + "|";
            sDto = sDto + sDescripcionTurno + "|";

            //Búsqueda por Sala
            sDto = sDto + sCveNumeroSalaSig + "|";
            sDto = sDto + sDescSalaSig + "|";
            sDto = sDto + sCveNumeroSalaAnt + "|";
            sDto = sDto + sFechaCambioSala + "|";

            //Búsquedad porUnidad
            sDto = sDto + iAnioCierre.ToString() + "|";
            // Example: iMesCierre 7 followed by a null iGeneroA produces '7||', because
            // Nullable<int>.ToString returns an empty string when there is no value.
            sDto = sDto + iMesCierre.ToString() + "|";
            sDto = sDto + iGeneroA.ToString() + "|";
            sDto = sDto + iGeneroB.ToString() + "|";

            //Máquina de estados
            sDto = sDto + bExisteSala.ToString() + "|";

            // dUltimodDiaMes, like the other dates here, prints its full culture-formatted date
            // and time, not just a day.
            sDto = sDto + dUltimodDiaMes.ToString() + "|";
            sDto = sDto + sCveSalaPorAsignar + "|";
            sDto = sDto + sCveUltimaSalaConcapacidad + "|";
            sDto = sDto + sSalaPC + "|";
            sDto = sDto + sSalaPropuesta + "|";
            sDto = sDto + sSalaPropuesta2 + "|";
            sDto = sDto + dFechaIngresoSala.ToString() + "|";

            sDto = sDto + sMesSiguiente + "|";
            sDto = sDto + sCveSalaPropuesta + "|";

            // The last segment also ends in '|', so splitting the appended part on '|' gives 26
            // pieces, the last one empty.
            sDto = sDto + iParametroCalculaSala.ToString() + "|";
          
            return sDto;
        }

    }
}

/*
 * Extends an attendance record with display and tracking data: credential folio, room, shift,
 * child name, entry and exit times with their sequence numbers, authorized person, exit counter,
 * location keys, attendance text, absence counts, an hour string, a total count and a birth date.
 * The copy constructor lets the base copy its part and then copies all twenty-two fields declared
 * here. ToString appends twenty-one of those values, each followed by "|", after the base text.
 * StartNullDto clears most of them to null before clearing the base part.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// Summary description for AsistenciaExtendedDto.
    /// </summary>
    public class AsistenciaExtendedDto : AsistenciaDto
    {
        /// <summary>
        /// A non-nullable DateTime that is 0001-01-01 until set. It is copied by the copy
        /// constructor but never written by ToString, and StartNullDto does not reset it.
        /// </summary>
        private DateTime dfechaNacimiento;
        public DateTime dFechaNacimiento
        {
            get { return this.dfechaNacimiento; }
            set { this.dfechaNacimiento = value; }
        }

        /// <summary>
        /// Nullable counters start at 0 and strings at "", not null. A new instance therefore
        /// prints "0|" and "|" for these, while after StartNullDto the cleared counters print only
        /// "|".
        /// </summary>
        private Nullable<short> sifolioCredencial = 0;
        private string scveSala = "";
        private string scveTurno = "";
        private string snombreNino = "";
        private string shoraEntrada = "";
        private Nullable<int> isecEntrada = 0;
        private string shoraSalida = "";
        private Nullable<int> isecSalida = 0;
        private string scvePersonaAutorizada = "";
        private Nullable<int> iconsecutivoSalida = 0;
        private string scveDelegacion = "";
        private string scveNumeroUnidad = "";
        private string snombrePersonaAut = "";
        private string sasistencia = "";
        private string sdescSala = "";
        private string scveLocalidad = "";
        private Nullable<int> inumFaltas = 0;
        private Nullable<int> inumFaltasInicial = 0;
        private Nullable<int> inumFaltasFinal = 0;
        private string shora = "";
        private Nullable<int> itotalES = 0;

        public AsistenciaExtendedDto()
        {
        }

        /// <summary>
        /// The cast selects the base copy constructor, so inherited values are copied first. Then
        /// every field of this class, dfechaNacimiento included, is copied.
        /// </summary>
        public AsistenciaExtendedDto(AsistenciaExtendedDto dto)
            : base((AsistenciaDto)dto)
        {
            this.sifolioCredencial = dto.sifolioCredencial;
            this.scveSala = dto.scveSala;
            this.scveTurno = dto.scveTurno;
            this.snombreNino = dto.snombreNino;
            this.shoraEntrada = dto.shoraEntrada;
            this.isecEntrada = dto.isecEntrada;
            this.shoraSalida = dto.shoraSalida;
            this.isecSalida = dto.isecSalida;
            this.scvePersonaAutorizada = dto.scvePersonaAutorizada;
            this.iconsecutivoSalida = dto.iconsecutivoSalida;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.snombrePersonaAut = dto.snombrePersonaAut;
            this.sasistencia = dto.sasistencia;
            this.sdescSala = dto.sdescSala;
            this.scveLocalidad = dto.scveLocalidad;
            this.inumFaltas = dto.inumFaltas;
            this.inumFaltasInicial = dto.inumFaltasInicial;
            this.inumFaltasFinal = dto.inumFaltasFinal;
            this.dfechaNacimiento = dto.dfechaNacimiento;
            this.shora = dto.shora;
            this.itotalES = dto.itotalES;
        }

        public Nullable<short> siFolioCredencial
        {
            get { return this.sifolioCredencial; }
            set { this.sifolioCredencial = value; }
        }
        public string sCveSala
        {
            get { return this.scveSala; }
            set { this.scveSala = value; }
        }
        public string sCveTurno
        {
            get { return this.scveTurno; }
            set { this.scveTurno = value; }
        }
        public string sNombreNino
        {
            get { return this.snombreNino; }
            set { this.snombreNino = value; }
        }
        public string sHoraEntrada
        {
            get { return this.shoraEntrada; }
            set { this.shoraEntrada = value; }
        }
        public string sHoraSalida
        {
            get { return this.shoraSalida; }
            set { this.shoraSalida = value; }
        }
        public Nullable<int> iSecEntrada
        {
            get { return this.isecEntrada; }
            set { this.isecEntrada = value; }
        }
        public Nullable<int> iSecSalida
        {
            get { return this.isecSalida; }
            set { this.isecSalida = value; }
        }

        public string sCvePersonaAutorizada
        {
            get { return this.scvePersonaAutorizada; }
            set { this.scvePersonaAutorizada = value; }
        }
        public Nullable<int> iConsecutivoSalida
        {
            get { return this.iconsecutivoSalida; }
            set { this.iconsecutivoSalida = value; }
        }
        public string sCveDelegacion
        {
            get { return this.scveDelegacion; }
            set { this.scveDelegacion = value; }
        }
        public string sCveNumeroUnidad
        {
            get { return this.scveNumeroUnidad; }
            set { this.scveNumeroUnidad = value; }
        }
        public string sNombrePersonaAut
        {
            get { return this.snombrePersonaAut; }
            set { this.snombrePersonaAut = value; }
        }
        public string sAsistencia
        {
            get { return this.sasistencia; }
            set { this.sasistencia = value; }
        }
        public string sDescSala
        {
            get { return this.sdescSala; }
            set { this.sdescSala = value; }
        }
        public string sCveLocalidad
        {
            get { return this.scveLocalidad; }
            set { this.scveLocalidad = value; }
        }
        public Nullable<int> iNumFaltas
        {
            get { return this.inumFaltas; }
            set { this.inumFaltas = value; }
        }
        public Nullable<int> iNumFaltasInicial
        {
            get { return this.inumFaltasInicial; }
            set { this.inumFaltasInicial = value; }
        }
        public Nullable<int> iNumFaltasFinal
        {
            get { return this.inumFaltasFinal; }
            set { this.inumFaltasFinal = value; }
        }

        public string sHora
        {
            get { return this.shora; }
            set { this.shora = value; }
        }
        public Nullable<int> iTotalES
        {
            get { return this.itotalES; }
            set { this.itotalES = value; }
        }

        /// <summary>
        /// Output order differs from the property order. sHoraSalida is written right after
        /// sHoraEntrada, before both sequence numbers. dFechaNacimiento is the only field left out.
        /// A new instance begins its extension part with "0|" for the folio and then "|" for each
        /// empty string.
        /// </summary>
        public override string ToString()
        {
            string msg = "";
            msg += base.ToString();
            msg += this.siFolioCredencial + "|";
            msg += this.sCveSala + "|";
            msg += this.sCveTurno + "|";
            msg += this.sNombreNino + "|";
            msg += this.sHoraEntrada + "|";
            msg += this.sHoraSalida + "|";
            // ToString on a nullable without a value returns "", the same result the plain
            // concatenation of iNumFaltas gives further down.
            msg += this.iSecEntrada.ToString() + "|";
            msg += this.iSecSalida.ToString() + "|";
            msg += this.sCvePersonaAutorizada + "|";
            msg += this.iConsecutivoSalida.ToString() + "|";
            msg += this.sCveDelegacion + "|";
            msg += this.sCveNumeroUnidad + "|";
            msg += this.sNombrePersonaAut + "|";
            msg += this.sAsistencia + "|";
            msg += this.sDescSala + "|";
            msg += this.sCveLocalidad + "|";
            msg += this.iNumFaltas + "|";
            msg += this.iNumFaltasInicial + "|";
            msg += this.iNumFaltasFinal + "|";
            msg += this.sHora + "|";
            msg += this.iTotalES + "|";

            return msg;
        }
        /// <summary>
        /// Nulls nineteen properties. sHora, iTotalES and dFechaNacimiento are not touched and keep
        /// their current values. base.StartNullDto runs after the subclass fields are cleared.
        /// </summary>
        public override void StartNullDto()
        {
            this.siFolioCredencial = null;
            this.sCveSala = null;
            this.sCveTurno = null;
            this.sNombreNino = null;
            this.sHoraEntrada = null;
            this.sHoraSalida = null;
            this.iSecEntrada = null;
            this.iSecSalida = null;
            this.sCvePersonaAutorizada = null;
            this.iConsecutivoSalida = null;
            this.sCveDelegacion = null;
            this.sCveNumeroUnidad = null;
            this.sNombrePersonaAut = null;
            this.sAsistencia = null;
            this.sDescSala = null;
            this.sCveLocalidad = null;
            this.iNumFaltas = null;
            this.iNumFaltasInicial = null;
            this.iNumFaltasFinal = null;
            base.StartNullDto();
        }
    }
}

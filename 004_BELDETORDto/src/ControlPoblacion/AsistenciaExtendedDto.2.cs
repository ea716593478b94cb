/*
 * Holds a child's attendance record extended with room and shift keys, child name, entry and exit
 * hours with their sequence numbers, and the authorized pickup person's key and name. It also
 * carries an exit consecutive, delegation, unit and locality keys, an attendance value, a room
 * description, three absence counters, an hour string and a total. New instances start with ""
 * strings and 0 numbers; the copy constructor clones them, and StartNullDto switches most of them
 * to null before filling. ToString emits the inherited AsistenciaDto text followed by the extended
 * values, each closed by '|', so any consumer reading the line by position depends on that exact
 * order.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class AsistenciaExtendedDto : AsistenciaDto
    {
        /// <summary>
        /// Non-nullable DateTime auto-property, so it defaults to DateTime.MinValue. The copy
        /// constructor copies it, but ToString does not write it and StartNullDto does not clear
        /// it.
        /// </summary>
        public DateTime dFechaNacimiento { set; get; }
        /// <summary>
        /// Int16? rather than int. The default 0 prints as "0", while after StartNullDto it prints
        /// as an empty segment.
        /// </summary>
        private Int16? sifolioCredencial = 0;
        private string scveSala = "";
        private string scveTurno = "";
        private string snombreNino = "";
        private string shoraEntrada = "";
        private int? isecEntrada = 0;
        private string shoraSalida = "";
        private int? isecSalida = 0;
        private string scvePersonaAutorizada = "";
        private int? iconsecutivoSalida = 0;
        private string scveDelegacion = "";
        private string scveNumeroUnidad = "";
        private string snombrePersonaAut = "";
        private string sasistencia = "";
        private string sdescSala = "";
        private string scveLocalidad = "";
        /// <summary>
        /// The three absence counters are stored and printed independently; nothing in this class
        /// derives one from another.
        /// </summary>
        private int? inumFaltas = 0;
        private int? inumFaltasInicial = 0;
        private int? inumFaltasFinal = 0;
        private string shora = "";
        private int? itotalES = 0;

        public AsistenciaExtendedDto() { }

        /// <summary>
        /// AsistenciaDto's constructor copies the inherited part first. Then every extended field,
        /// dFechaNacimiento included, is assigned from dto.
        /// </summary>
        public AsistenciaExtendedDto(AsistenciaExtendedDto dto)
            : base(dto)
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
            this.dFechaNacimiento = dto.dFechaNacimiento;
            this.shora = dto.shora;
            this.itotalES = dto.itotalES;
        }

        public Int16? siFolioCredencial { get { return sifolioCredencial; } set { sifolioCredencial = value; } }
        public string sCveSala { get { return scveSala; } set { scveSala = value; } }
        public string sCveTurno { get { return scveTurno; } set { scveTurno = value; } }
        public string sNombreNino { get { return snombreNino; } set { snombreNino = value; } }
        public string sHoraEntrada { get { return shoraEntrada; } set { shoraEntrada = value; } }
        public string sHoraSalida { get { return shoraSalida; } set { shoraSalida = value; } }
        public int? iSecEntrada { get { return isecEntrada; } set { isecEntrada = value; } }
        public int? iSecSalida { get { return isecSalida; } set { isecSalida = value; } }
        public string sCvePersonaAutorizada { get { return scvePersonaAutorizada; } set { scvePersonaAutorizada = value; } }
        public int? iConsecutivoSalida { get { return iconsecutivoSalida; } set { iconsecutivoSalida = value; } }
        public string sCveDelegacion { get { return scveDelegacion; } set { scveDelegacion = value; } }
        public string sCveNumeroUnidad { get { return scveNumeroUnidad; } set { scveNumeroUnidad = value; } }
        public string sNombrePersonaAut { get { return snombrePersonaAut; } set { snombrePersonaAut = value; } }
        public string sAsistencia { get { return sasistencia; } set { sasistencia = value; } }
        public string sDescSala { get { return sdescSala; } set { sdescSala = value; } }
        public string sCveLocalidad { get { return scveLocalidad; } set { scveLocalidad = value; } }
        public int? iNumFaltas { get { return inumFaltas; } set { inumFaltas = value; } }
        public int? iNumFaltasInicial { get { return inumFaltasInicial; } set { inumFaltasInicial = value; } }
        public int? iNumFaltasFinal { get { return inumFaltasFinal; } set { inumFaltasFinal = value; } }
        public string sHora { get { return shora; } set { shora = value; } }
        public int? iTotalES { get { return itotalES; } set { itotalES = value; } }

        /// <summary>
        /// The order differs from the declarations: both hour strings come before both sequence
        /// numbers. With defaults the appended text starts "0||||||0|0|": folio 0, five empty
        /// segments for room, shift, name and the two hours, then the two sequence numbers.
        /// Nullable numbers print as empty once they are null.
        /// </summary>
        public override string ToString()
        {
            string sTxt = "";
            sTxt += base.ToString();
            sTxt += this.siFolioCredencial.ToString() + "|";
            sTxt += this.sCveSala + "|";
            sTxt += this.sCveTurno + "|";
            sTxt += this.sNombreNino + "|";
            sTxt += this.sHoraEntrada + "|";
            sTxt += this.sHoraSalida + "|";
            sTxt += this.iSecEntrada.ToString() + "|";
            sTxt += this.iSecSalida.ToString() + "|";
            sTxt += this.sCvePersonaAutorizada + "|";
            sTxt += this.iConsecutivoSalida.ToString() + "|";
            sTxt += this.sCveDelegacion + "|";
            sTxt += this.sCveNumeroUnidad + "|";
            sTxt += this.sNombrePersonaAut + "|";
            sTxt += this.sAsistencia + "|";
            sTxt += this.sDescSala + "|";
            sTxt += this.sCveLocalidad + "|";
            sTxt += this.iNumFaltas.ToString() + "|";
            sTxt += this.iNumFaltasInicial.ToString() + "|";
            sTxt += this.iNumFaltasFinal.ToString() + "|";
            sTxt += this.sHora + "|";
            sTxt += this.iTotalES.ToString() + "|";
            return sTxt;
        }

        /// <summary>
        /// Resets nineteen extended values to null, then the base part. sHora, iTotalES and
        /// dFechaNacimiento keep whatever values they held before the call.
        /// </summary>
        public override void StartNullDto()
        {
            siFolioCredencial = null;
            sCveSala = null;
            sCveTurno = null;
            sNombreNino = null;
            sHoraEntrada = null;
            sHoraSalida = null;
            iSecEntrada = null;
            iSecSalida = null;
            sCvePersonaAutorizada = null;
            iConsecutivoSalida = null;
            sCveDelegacion = null;
            sCveNumeroUnidad = null;
            sNombrePersonaAut = null;
            sAsistencia = null;
            sDescSala = null;
            sCveLocalidad = null;
            iNumFaltas = null;
            iNumFaltasInicial = null;
            iNumFaltasFinal = null;
            base.StartNullDto();
        }
    }
}

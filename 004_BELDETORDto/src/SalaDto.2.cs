/*
 * Holds five string keys, an integer capacity, six optional short counts, an integer
 * idispAutorizada value and an optional update time, all in get/set properties over private
 * fields. An instance is built empty, from twelve values, or as a copy of another instance.
 * ToString writes the twelve values the main constructor takes, in its parameter order and each
 * followed by a pipe, after the base class text. The locality and scheme keys are not part of that
 * line.
 */
using System;

namespace BELDETOR.Dto
{
    public class SalaDto : AbstractDto
    {
        #region [ATRIBUTOS]
        /// <summary>
        /// The three keys set by the main constructor start as empty strings.
        /// </summary>
        string scveNumeroSala = "";
        string scveNumeroUnidad = "";
        string scveDelegacion = "";
        /// <summary>
        /// Locality and scheme keys are not set by the parameterised constructor; the copy
        /// constructor takes them from its source.
        /// </summary>
        string scveLocalidad = "";
        string scveEsquema = "";
        int icapacidad = 0;
        /// <summary>
        /// The six counts and the update time start null. Capacity and idispAutorizada are plain
        /// ints that start at 0, so an empty instance tells an unset count apart from a count of
        /// zero.
        /// </summary>
        Nullable<Int16> iinscritos = null;
        Nullable<Int16> icambiosMas = null;
        Nullable<Int16> icambiosMenos = null;
        Nullable<Int16> ibecadosSEP = null;
        Nullable<Int16> isolTramite = null;
        Nullable<Int16> idispSugerida = null;
        int idispAutorizada = 0;
        Nullable<DateTime> dultimaActualizacion = null;
        #endregion

        #region [CONSTRUCTORES]
        public SalaDto() 
        {
        }
        /// <summary>
        /// Each parameter name drops its field's leading letter and is stored in the field with the
        /// same stem, for example inscritos in iinscritos.
        /// </summary>
        public SalaDto(string scveNumeroSala, string scveNumeroUnidad, string scveDelegacion, int icapacidad, Nullable<Int16> inscritos,
            Nullable<Int16> cambiosMas, Nullable<Int16> cambiosMenos, Nullable<Int16> becadosSEP, Nullable<Int16> solTramite,
            Nullable<Int16> dispSugerida, int dispAutorizada, Nullable<DateTime> ultimaActualizacion)
        {
            this.scveNumeroSala = scveNumeroSala;
            this.scveNumeroUnidad = scveNumeroUnidad;
            this.scveDelegacion = scveDelegacion;
            this.icapacidad = icapacidad;
            this.iinscritos = inscritos;
            this.icambiosMas = cambiosMas;
            this.icambiosMenos = cambiosMenos;
            this.ibecadosSEP = becadosSEP;
            this.isolTramite = solTramite;
            this.idispSugerida = dispSugerida;
            this.idispAutorizada = dispAutorizada;
            this.dultimaActualizacion = ultimaActualizacion;
        }
        /// <summary>
        /// The copy takes every key and count from its source, locality and scheme included.
        /// </summary>
        public SalaDto(SalaDto dto)
        {
            this.scveNumeroSala = dto.scveNumeroSala;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveLocalidad = dto.scveLocalidad;
            this.scveEsquema = dto.scveEsquema;
            this.scveDelegacion = dto.scveDelegacion;
            this.icapacidad = dto.icapacidad;
            this.iinscritos = dto.iinscritos;
            this.icambiosMas = dto.icambiosMas;
            this.icambiosMenos = dto.icambiosMenos;
            this.ibecadosSEP = dto.ibecadosSEP;
            this.isolTramite = dto.isolTramite;
            this.idispSugerida = dto.idispSugerida;
            this.idispAutorizada = dto.idispAutorizada;
            this.dultimaActualizacion = dto.dultimaActualizacion;
        }
        #endregion

        #region [OBTENER Y ESTABLECER]
        public string sCveNumeroSala { get { return scveNumeroSala; } set { scveNumeroSala = value; } }
        public string sCveNumeroUnidad { get { return scveNumeroUnidad; } set { scveNumeroUnidad = value; } }
        public string sCveLocalidad { get { return scveLocalidad; } set { scveLocalidad = value; } }
        public string sCveEsquema { get { return scveEsquema; } set { scveEsquema = value; } }
        public string sCveDelegacion { get { return scveDelegacion; } set { scveDelegacion = value; } }
        public int iCapacidad { get { return icapacidad; } set { icapacidad = value; } }
        /// <summary>
        /// Each count holds a value from -32768 to 32767, or null. Assigning an int variable to one
        /// needs an explicit cast.
        /// </summary>
        public Nullable<Int16> iInscritos { get { return iinscritos; } set { iinscritos = value; } }
        public Nullable<Int16> iCambiosMas { get { return icambiosMas; } set { icambiosMas = value; } }
        public Nullable<Int16> iCambiosMenos { get { return icambiosMenos; } set { icambiosMenos = value; } }
        public Nullable<Int16> iBecadosSEP { get { return ibecadosSEP; } set { ibecadosSEP = value; } }
        public Nullable<Int16> iSolTramite { get { return isolTramite; } set { isolTramite = value; } }
        public Nullable<Int16> iDispSugerida { get { return idispSugerida; } set { idispSugerida = value; } }
        public int iDispAutorizada { get { return idispAutorizada; } set { idispAutorizada = value; } }
        public Nullable<DateTime> dUltimaActualizacion { get { return dultimaActualizacion; } set { dultimaActualizacion = value; } }
        #endregion

        /// <summary>
        /// Keys "S", "U" and "D", capacity 20, all six counts null, idispAutorizada 5 and no update
        /// time give S|U|D|20|||||||5|| after the base text.
        /// </summary>
        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();

            lineText += sCveNumeroSala + "|";
            lineText += sCveNumeroUnidad + "|";
            lineText += sCveDelegacion + "|";
            lineText += iCapacidad.ToString() + "|";
            // A count without a value prints as an empty string, while 0 prints as 0.
            lineText += iInscritos.ToString() + "|";
            lineText += iCambiosMas.ToString() + "|";
            lineText += iCambiosMenos.ToString() + "|";
            lineText += iBecadosSEP.ToString() + "|";
            lineText += iSolTramite.ToString() + "|";
            lineText += iDispSugerida.ToString() + "|";
            lineText += iDispAutorizada.ToString() + "|";
            // A set time uses the current culture's format; a missing time prints as an empty
            // string.
            lineText += dUltimaActualizacion.ToString() + "|";
           
            return lineText;
        }


    }
}

using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Marks the type for runtime serialization; the four auto-properties are its whole state.
    /// </summary>
    [Serializable()]
    public class ConteoTablasDto:AbstractDto
    {
        #region DTO
        public string sNombreTabla { get; set; }
        public int iNumeroRegistros { get; set; }
        public int iNumeroRegistrosCentral { get; set; }
        /// <summary>
        /// Per the constructor docs, true means sent and false means not sent.
        /// </summary>
        public bool bEstatus { get; set; }
        #endregion

        #region Constructor
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  ConteoTablasDto () { }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="sNombreTabla">nombre de la tabla correspondiente</param>
        /// <param name="iNumeroRegistros">número de registros en la tabla correspondiente</param>
        /// <param name="iNumeroRegistrosCentral">regresa el número de registros de una tabla en Serivicio.</param>
        /// <param name="bEstatus">estatus enviado /no enviado</param>
        public ConteoTablasDto (string sNombreTabla, int iNumeroRegistros, int iNumeroRegistrosCentral, bool bEstatus) 
        {
            this.sNombreTabla = sNombreTabla;
            this.iNumeroRegistros = iNumeroRegistros;
            this.iNumeroRegistrosCentral = iNumeroRegistrosCentral;
            this.bEstatus = bEstatus;
        }

        /// <summary>
        /// Construye una copia de el objeto que recibe
        /// </summary>
        /// <param name="dto">Una clase del ConteoTabla</param>
        public ConteoTablasDto(ConteoTablasDto dto)
        {
            this.sNombreTabla = dto.sNombreTabla;
            this.iNumeroRegistros = dto.iNumeroRegistros;
            this.iNumeroRegistrosCentral = dto.iNumeroRegistrosCentral;
            this.bEstatus = dto.bEstatus;
        }
        #endregion

        #region Métodos de la clase
        /// <summary>
        /// Es un método para imprimir todos los campos de esta clase.
        /// </summary>
        public override string ToString()
        {
            string traza = "";
            traza += base.ToString();
            // iNumeroRegistrosCentral appears only in the reflection part; the pipe list holds the
            // name, the local count and the status.
            traza += sNombreTabla + "|";
            traza += iNumeroRegistros.ToString() + "|";
            traza += bEstatus.ToString() + "|";
            return traza;
        }

        #endregion
    }
}

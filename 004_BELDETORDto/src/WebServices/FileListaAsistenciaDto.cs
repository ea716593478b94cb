/*
 * Packages a unit's keys, month and year with a list of attendance rows. [Serializable] lets
 * runtime serializers that require the attribute process it. ToString prints the four key values,
 * pipe-delimited.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto.WebServices
{
    [Serializable]
    public class FileListaAsistenciaDto : AbstractDto
    {
        #region Constructores
        public FileListaAsistenciaDto()
            : base()
        {

        }
        #endregion
        
        #region Atributos
        public string sCveNumeroUnidad { get; set; }
        public string sCveDelegacion { get; set; }
        public string sCveEsquema { get; set; }
        public string sCveLocalidad { get; set; }
        public string sMesInfo { get; set; }
        public string sAnioInfo { get; set; }
        /// <summary>
        /// Not initialized, so it stays null until a caller assigns a list.
        /// </summary>
        public List<ListaAsistenciaDto> listListaAsistenciaDto { get; set; }
        #endregion

        #region Métodos
        public override string ToString()
        {
            string sColumnas = "";

            sColumnas += sCveNumeroUnidad + "|";
            sColumnas += sCveDelegacion + "|";
            sColumnas += sCveEsquema + "|";
            sColumnas += sCveLocalidad + "|";

            return sColumnas;
        }
        #endregion
    }
}

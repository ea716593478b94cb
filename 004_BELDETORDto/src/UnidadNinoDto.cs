/*
 * Holds three strings, sCURPNino, sCveDelegacion and sCveNumeroUnidad, on top of AbstractDto. They
 * are set by a constructor, the copy constructor or the properties, with no checks. ToString
 * appends them in that order after the base text as '|'-ended columns.
 */
using System;

namespace BELDETOR.Dto
{
    public class UnidadNinoDto : AbstractDto
    {
        /// <summary>
        /// Each value starts empty, not null.
        /// </summary>
        private String scurpNino = "";

        private String scveDelegacion = "";

        private String scveNumeroUnidad = "";
        public UnidadNinoDto()
        {

        }

        /// <summary>
        /// Values are stored as given, and a null one prints as an empty column.
        /// </summary>
        public UnidadNinoDto(String scurpNino, String scveDelegacion, String scveNumeroUnidad)
        {
            this.scurpNino = scurpNino;
            this.scveDelegacion = scveDelegacion;
            this.scveNumeroUnidad = scveNumeroUnidad;
        }

        public UnidadNinoDto(UnidadNinoDto dto)
        {
            // A null dto throws NullReferenceException on this first read.
            this.scurpNino = dto.scurpNino;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
        }
        #region Propiedades - Miembros Públicos
        public System.String sCURPNino
        {
            get
            {
                return this.scurpNino;
            }
            set
            {
                this.scurpNino = value;
            }
            
        }
        public System.String sCveDelegacion
        {
            get
            {
                return this.scveDelegacion;
            }
            set
            {
                this.scveDelegacion = value;
            }
        }
        public System.String sCveNumeroUnidad
        {
            get
            {
                return this.scveNumeroUnidad;
            }
            set
            {
                this.scveNumeroUnidad = value;
            }
        }

        #endregion
        #region Funciones - Miembros Públicos

        public override System.String ToString()
        {
            string svalue = "";
            svalue += base.ToString();
            svalue = svalue + this.sCURPNino + '|';
            // These two lines read the fields rather than the properties. The getters are plain
            // pass-throughs, so the output is the same.
            svalue = svalue + this.scveDelegacion + '|';
            svalue = svalue + this.scveNumeroUnidad + '|';
            return svalue;
        }

        #endregion
    }
}

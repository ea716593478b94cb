/*
 * Holds one entry of historical analysis data. Each entry identifies a delegation, unit, scheme
 * and locality, plus an object's key, id, type, property and database id, and a status. Ten fields
 * start as empty strings or zero. Nine of them have get/set properties without validation, and
 * ToString writes those nine as pipe-terminated text after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Represents a row of the 'TmpTblAnalisisHIstorico' table. 
    /// </summary>
    public class TmpTblAnalisisHIstoricoDto: AbstractDto
    {
        #region Constructors
        /// <summary>
        /// The string fields default to empty and the two integer keys to zero, so a new instance
        /// contains no nulls until a caller assigns them.
        /// </summary>
        private string scveDelegacion = "";
        private string scveNumeroUnidad = "";
        private string scveEsquema = "";
        private string scveLocalidad = "";
        private int icveObjeto = 0;
        private string sidObjeto = "";
        private string stipoObjeto = "";
        /// <summary>
        /// This field has no property. Only the ten-argument constructor sets it, only the copy
        /// constructor reads it, and ToString leaves it out.
        /// </summary>
        private string spropiedadObjeto = "";
        private string sidBaseDatos = "";
        private int icveEstatus = 0;

        public TmpTblAnalisisHIstoricoDto() : base()
        {
        }


        /// <summary>
        /// Stores the arguments without checks. Passing null for a string replaces its empty
        /// default with null.
        /// </summary>
        public TmpTblAnalisisHIstoricoDto(string scveDelegacion, string scveNumeroUnidad, string scveEsquema, string scveLocalidad, int icveObjeto, string sidObjeto, string stipoObjeto, string spropiedadObjeto, string sidBaseDatos, int icveEstatus) : base() {
            this.scveDelegacion = scveDelegacion;
            this.scveNumeroUnidad = scveNumeroUnidad;
            this.scveEsquema = scveEsquema;
            this.scveLocalidad = scveLocalidad;
            this.icveObjeto = icveObjeto;
            this.sidObjeto = sidObjeto;
            this.stipoObjeto = stipoObjeto;
            this.spropiedadObjeto = spropiedadObjeto;
            this.sidBaseDatos = sidBaseDatos;
            this.icveEstatus = icveEstatus;
        }

        /// <summary>
        /// Copies all ten fields, including spropiedadObjeto, directly from dto. A null dto throws
        /// NullReferenceException.
        /// </summary>
        public TmpTblAnalisisHIstoricoDto(TmpTblAnalisisHIstoricoDto dto) {
            this.scveDelegacion = dto.scveDelegacion;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveEsquema = dto.scveEsquema;
            this.scveLocalidad = dto.scveLocalidad;
            this.icveObjeto = dto.icveObjeto;
            this.sidObjeto = dto.sidObjeto;
            this.stipoObjeto = dto.stipoObjeto;
            this.spropiedadObjeto = dto.spropiedadObjeto;
            this.sidBaseDatos = dto.sidBaseDatos;
            this.icveEstatus = dto.icveEstatus;
        }


        #endregion

        #region Properties

        /// <summary>
        /// cCveDelegacion
        /// </summary>
        public string sCveDelegacion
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

        /// <summary>
        /// cCveNumeroUnidad
        /// </summary>
        public string sCveNumeroUnidad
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

        /// <summary>
        /// cCveEsquema
        /// </summary>
        public string sCveEsquema
        {
            get
            {
                return this.scveEsquema;
            }
            set
            {
                this.scveEsquema = value;
            }
        }

        /// <summary>
        /// cCveLocalidad
        /// </summary>
        public string sCveLocalidad
        {
            get
            {
                return this.scveLocalidad;
            }
            set
            {
                this.scveLocalidad = value;
            }
        }

        /// <summary>
        /// iCveObjeto
        /// </summary>
        public int iCveObjeto
        {
            get
            {
                return this.icveObjeto;
            }
            set
            {
                this.icveObjeto = value;
            }
        }

        /// <summary>
        /// cIdObjeto
        /// </summary>
        public string sIdObjeto
        {
            get
            {
                return this.sidObjeto;
            }
            set
            {
                this.sidObjeto = value;
            }
        }

        /// <summary>
        /// cTipoObjeto
        /// </summary>
        public string sTipoObjeto
        {
            get
            {
                return this.stipoObjeto;
            }
            set
            {
                this.stipoObjeto = value;
            }
        }

        /// <summary>
        /// cIdBaseDatos
        /// </summary>
        public string sIdBaseDatos
        {
            get
            {
                return this.sidBaseDatos;
            }
            set
            {
                this.sidBaseDatos = value;
            }
        }

        /// <summary>
        /// iCveEstatus
        /// </summary>
        public int iCveEstatus
        {
            get
            {
                return this.icveEstatus;
            }
            set
            {
                this.icveEstatus = value;
            }
        }


		#endregion

		#region To String
		/// <summary>
		/// To String
		/// </summary>
		public override string ToString()
        {
            // Appends delegation, unit, scheme, locality, object key, object id, object type,
            // database id and status, each followed by a pipe. Because the object property is left
            // out, two entries that differ only in it produce the same text.
            string representacion = "";
            representacion += base.ToString();
            representacion = representacion + this.sCveDelegacion + "|";
            representacion = representacion + this.sCveNumeroUnidad + "|";
            representacion = representacion + this.sCveEsquema + "|";
            representacion = representacion + this.sCveLocalidad + "|";
            // Integers are concatenated using the current culture's default formatting.
            representacion = representacion + this.iCveObjeto + "|";
            representacion = representacion + this.sIdObjeto + "|";
            representacion = representacion + this.sTipoObjeto + "|";
            representacion = representacion + this.sIdBaseDatos + "|";
            representacion = representacion + this.iCveEstatus + "|";
            return representacion;
        }

        #endregion
    }
}

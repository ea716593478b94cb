/*
 * Holds one row of a temporary history-analysis result. The row records where an object lives
 * (delegation, unit number, scheme, locality, database id), which object it is (numeric key, id,
 * type) and a numeric status. Values enter through the ten-argument constructor, the copy
 * constructor or the property setters. ToString writes them in a fixed order after the base class
 * text, each closed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class TmpTblAnalisisHIstoricoDto : AbstractDto
    {
        private System.String scveDelegacion = "";
        private System.String scveNumeroUnidad = "";
        private System.String scveEsquema = "";
        private System.String scveLocalidad = "";
        /// <summary>
        /// The object key and, further down, the status are Int32 values starting at 0, so an unset
        /// one cannot be told apart from an explicit 0.
        /// </summary>
        private System.Int32 icveObjeto = 0;
        private System.String sidObjeto = "";
        private System.String stipoObjeto = "";
        private System.String spropiedadObjeto = "";
        private System.String sidBaseDatos = "";
        private System.Int32 icveEstatus = 0;

        public TmpTblAnalisisHIstoricoDto()
        {
        }

        /// <summary>
        /// Arguments are assigned in parameter order to the matching fields; strings may be null,
        /// which the ToString concatenation prints as an empty field.
        /// </summary>
        public TmpTblAnalisisHIstoricoDto(
            System.String scveDelegacion,
            System.String scveNumeroUnidad,
            System.String scveEsquema,
            System.String scveLocalidad,
            System.Int32 icveObjeto,
            System.String sidObjeto,
            System.String stipoObjeto,
            System.String spropiedadObjeto,
            System.String sidBaseDatos,
            System.Int32 icveEstatus)
        {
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
        /// Copies each of the ten fields by direct private access; a null source throws
        /// NullReferenceException.
        /// </summary>
        public TmpTblAnalisisHIstoricoDto(TmpTblAnalisisHIstoricoDto dto)
        {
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

        public System.String sCveDelegacion
        {
            set { scveDelegacion = value; }
            get { return scveDelegacion; }
        }

        public System.String sCveNumeroUnidad
        {
            set { scveNumeroUnidad = value; }
            get { return scveNumeroUnidad; }
        }

        public System.String sCveEsquema
        {
            set { scveEsquema = value; }
            get { return scveEsquema; }
        }

        public System.String sCveLocalidad
        {
            set { scveLocalidad = value; }
            get { return scveLocalidad; }
        }

        public System.Int32 iCveObjeto
        {
            set { icveObjeto = value; }
            get { return icveObjeto; }
        }

        public System.String sIdObjeto
        {
            set { sidObjeto = value; }
            get { return sidObjeto; }
        }

        public System.String sTipoObjeto
        {
            set { stipoObjeto = value; }
            get { return stipoObjeto; }
        }

        public System.String sIdBaseDatos
        {
            set { sidBaseDatos = value; }
            get { return sidBaseDatos; }
        }

        public System.Int32 iCveEstatus
        {
            set { icveEstatus = value; }
            get { return icveEstatus; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            // This order is the text layout consumers see. For example, delegation "09", unit
            // "12", scheme "A", locality "L1", key 5, id "X", type "T", database "DB" and status 1
            // append "09|12|A|L1|5|X|T|DB|1|".
            sText += sCveDelegacion + '|';
            sText += sCveNumeroUnidad + '|';
            sText += sCveEsquema + '|';
            sText += sCveLocalidad + '|';
            sText += iCveObjeto.ToString() + '|';
            sText += sIdObjeto + '|';
            sText += sTipoObjeto + '|';
            sText += sIdBaseDatos + '|';
            // The status closes the text with a trailing pipe, so splitting the result on '|'
            // yields one extra empty element at the end.
            sText += iCveEstatus.ToString() + '|';
            return sText;
        }

    }
}

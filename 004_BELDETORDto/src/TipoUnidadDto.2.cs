/*
 * Describes a unit type by a description, a string key, a numeric range given by an initial and a
 * final unit number, and a document-type key. All five values live in private fields behind plain
 * get/set properties. They are set through the value constructor, the copy constructor or the
 * setters. ToString appends them in declaration order after the base class text, each followed by
 * a pipe.
 */
using System;

namespace BELDETOR.Dto
{
    public class TipoUnidadDto :AbstractDto  
    {
        private System.String sdescripcion="";
        private System.String scveTipoUnidad="";
        /// <summary>
        /// The initial and final numbers default to 0 and are stored exactly as given; nothing in
        /// this class checks that the initial number is not above the final one.
        /// </summary>
        private System.Int32 inumeroUnidadInicial=0;
        private System.Int32 inumeroUnidadFinal=0;
        private System.String scveTipoDocumento = "";

        public TipoUnidadDto()
        {
        }

        /// <summary>
        /// Any string argument may be null; a null replaces the empty-string default and later
        /// prints as an empty field in ToString.
        /// </summary>
        public TipoUnidadDto(
            System.String sdescripcion,
            System.String scveTipoUnidad,
            System.Int32 inumeroUnidadInicial,
            System.Int32 inumeroUnidadFinal,
            System.String scveTipoDocumento)
        {
            this.sdescripcion = sdescripcion;
            this.scveTipoUnidad = scveTipoUnidad;
            this.inumeroUnidadInicial = inumeroUnidadInicial;
            this.inumeroUnidadFinal = inumeroUnidadFinal;
            this.scveTipoDocumento = scveTipoDocumento;
        }

        /// <summary>
        /// Copies the five fields by direct private access; a null source throws
        /// NullReferenceException before anything is assigned.
        /// </summary>
        public TipoUnidadDto(TipoUnidadDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.scveTipoUnidad = dto.scveTipoUnidad;
            this.inumeroUnidadInicial = dto.inumeroUnidadInicial;
            this.inumeroUnidadFinal = dto.inumeroUnidadFinal;
            this.scveTipoDocumento = dto.scveTipoDocumento;
        }

        public System.String sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public System.String sCveTipoUnidad
        {
            set { scveTipoUnidad = value; }
            get { return scveTipoUnidad; }
        }

        public System.Int32 iNumeroUnidadInicial
        {
            set { inumeroUnidadInicial = value; }
            get { return inumeroUnidadInicial; }
        }

        public System.Int32 iNumeroUnidadFinal
        {
            set { inumeroUnidadFinal = value; }
            get { return inumeroUnidadFinal; }
        }

        public System.String sCveTipoDocumento
        {
            set { scveTipoDocumento = value; }
            get { return scveTipoDocumento; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            sText += sDescripcion + '|';
            sText += sCveTipoUnidad + '|';
            // A range 100 to 199 with description "Kinder", key "K" and document key "D1" appends
            // "Kinder|K|100|199|D1|".
            sText += iNumeroUnidadInicial.ToString() + '|';
            sText += iNumeroUnidadFinal.ToString() + '|';
            sText += sCveTipoDocumento + '|';
            return sText;
        }


    }
}

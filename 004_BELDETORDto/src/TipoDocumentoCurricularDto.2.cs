/*
 * Carries a 16-bit key and a description in private fields behind get/set properties. It has an
 * empty constructor, a value constructor and a copy constructor, and renders both values as
 * pipe-terminated text after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class TipoDocumentoCurricularDto : AbstractDto
    {
        private System.Int16 icveTipoDocumento = 0;
        private System.String sdescripcion = "";

        public TipoDocumentoCurricularDto()
        {
        }

        public TipoDocumentoCurricularDto(
            System.Int16 icveTipoDocumento,
            String sdescripcion)
        {
            this.icveTipoDocumento = icveTipoDocumento;
            this.sdescripcion = sdescripcion;
        }

        /// <summary>
        /// Reads the other instance's private fields directly; a null argument throws
        /// NullReferenceException, and the description reference is shared, which is harmless
        /// because .NET strings are immutable.
        /// </summary>
        public TipoDocumentoCurricularDto(TipoDocumentoCurricularDto dto)
        {
            this.icveTipoDocumento = dto.icveTipoDocumento;
            this.sdescripcion = dto.sdescripcion;
        }

        public System.Int16 iCveTipoDocumento
        {
            set { icveTipoDocumento = value; }
            get { return icveTipoDocumento; }
        }

        public System.String sDescripcion
        {
            set { sdescripcion = value; }
            get { return sdescripcion; }
        }

        public override string ToString()
        {
            String sText = "";
            sText += base.ToString();
            // Example: key 2 and description "Acta" append "2|Acta|".
            sText += iCveTipoDocumento.ToString() + '|';
            sText += sDescripcion + '|';
            return sText;
        }

    }
}

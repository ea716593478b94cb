/*
 * Stores a 32-bit key and a description with empty, value and copy constructors and plain
 * accessors, and renders them key first as pipe-terminated text after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class TipoVacunaDto : AbstractDto
    {
        private System.Int32 icveTipoVacuna = 0;
        private System.String sdescripcion = "";

        public TipoVacunaDto()
        {
        }

        public TipoVacunaDto(
            System.Int32 icveTipoVacuna,
            String sdescripcion)
        {
            this.icveTipoVacuna = icveTipoVacuna;
            this.sdescripcion = sdescripcion;
        }

        /// <summary>
        /// Field-by-field copy of the other DTO; passing null throws NullReferenceException before
        /// any field is set.
        /// </summary>
        public TipoVacunaDto(TipoVacunaDto dto)
        {
            this.icveTipoVacuna = dto.icveTipoVacuna;
            this.sdescripcion = dto.sdescripcion;
        }

        public System.Int32 iCveTipoVacuna
        {
            set { icveTipoVacuna = value; }
            get { return icveTipoVacuna; }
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
            // A default instance appends "0||", since the key starts at 0 and the description at
            // the empty string.
            sText += iCveTipoVacuna.ToString() + '|';
            sText += sDescripcion + '|';
            return sText;
        }

    }
}

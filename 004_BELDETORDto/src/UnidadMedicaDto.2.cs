/*
 * Holds a delegation key, a unit key and a name with empty, value and copy constructors and plain
 * accessors, and writes them as pipe-terminated text.
 */
using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// It derives directly from Object rather than AbstractDto, so it cannot be passed where an
    /// AbstractDto is expected.
    /// </summary>
    public class UnidadMedicaDto
    {
        private System.String scveDelegacion = "";
        private System.String scveUnidadMedica = "";
        private System.String snombre = "";

        public UnidadMedicaDto()
        {
        }

        public UnidadMedicaDto(
            System.String scveDelegacion,
            System.String scveUnidadMedica,
            System.String snombre)
        {
            this.scveDelegacion = scveDelegacion;
            this.scveUnidadMedica = scveUnidadMedica;
            this.snombre = snombre;
        }

        /// <summary>
        /// The copy reads the source's private fields; a null source throws NullReferenceException.
        /// </summary>
        public UnidadMedicaDto(UnidadMedicaDto dto)
        {
            this.scveDelegacion = dto.scveDelegacion;
            this.scveUnidadMedica = dto.scveUnidadMedica;
            this.snombre = dto.snombre;
        }

        public System.String sCveDelegacion
        {
            set { scveDelegacion = value; }
            get { return scveDelegacion; }
        }

        public System.String sCveUnidadMedica
        {
            set { scveUnidadMedica = value; }
            get { return scveUnidadMedica; }
        }

        public System.String sNombre
        {
            set { snombre = value; }
            get { return snombre; }
        }

        public override string ToString()
        {
            String sText = "";
            // Object.ToString returns the type's full name, so the text starts with
            // "BELDETOR.Dto.UnidadMedicaDto" before the fields.
            sText += base.ToString();
            // No separator sits between the type name and the first value, so delegation "09",
            // unit "001" and name "Clinica" yield the type name immediately followed by
            // "09|001|Clinica|".
            sText += sCveDelegacion + '|';
            sText += sCveUnidadMedica + '|';
            sText += sNombre + '|';
            return sText;
        }


    }
}

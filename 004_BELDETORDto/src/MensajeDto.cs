/*
 * Couples an integer message id with a description string and prints them as "id|description|"
 * after the base class text. Defaults are 0 and an empty string. Values come from the constructor,
 * the copy constructor or the setters.
 */
using System;


namespace BELDETOR.Dto
{
    public class MensajeDto : AbstractDto
    {
        /*  ATRIBUTOS  --------------------------------------------------------------------------------- */
        private Int32 imensajeId = 0;
        private string cdescripcion = "";
        
        /*  CONSTRUCTORES  --------------------------------------------------------------------------------- */
        public MensajeDto()
        {
        }
        
        /// <summary>
        /// Any Int32 is accepted, so an id of 0 cannot be told apart from an instance that was
        /// never set.
        /// </summary>
        public MensajeDto(Int32 imensajeId, string cdescripcion)
        {
            this.imensajeId = imensajeId;
            this.cdescripcion = cdescripcion;
        }
        
        public MensajeDto(MensajeDto dto)
        {
            this.imensajeId = dto.imensajeId;
            this.cdescripcion = dto.cdescripcion;
        }
        
        /*  PROPIEDADES  ---------------------------------------------------------------------------------- */
        public Int32 iMensajeId
        {
            get { return imensajeId; }
            set { imensajeId = value; }
        }
        public string cDescripcion
        {
            get { return cdescripcion; }
            set { cdescripcion = value; }
        }
        
        /*  OVERRIDES  ---------------------------------------------------------------------------------- */
        public override string ToString()
        {
            // The fields are read directly and the properties add no logic, so the output is the
            // same either way; for example, 12 and "Error" give "12|Error|".
            string sResultado = "";
            sResultado += base.ToString();
            sResultado += imensajeId + "|";
            sResultado += cdescripcion + "|";
            return sResultado;
        }
    }
}

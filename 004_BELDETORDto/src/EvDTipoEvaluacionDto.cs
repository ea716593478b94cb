/*
 * Holds one evaluation-type record: a short key, a description, two short values named
 * programarDe/programarA, and a pair of dates. Every field except the description is a Nullable,
 * so a value can be marked absent. The empty constructor keeps the field defaults, the value
 * constructor wraps its arguments, and the copy constructor takes another instance's fields.
 * ToString appends each property after the base text, ending each with "|". StartNullDto sets
 * every property to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class EvDTipoEvaluacionDto : AbstractDto
    {
        private System.Nullable<short> icveTipoEvaluacion = new System.Nullable<short>(0);

        private String sdsTipoEvaluacion = "";

        private System.Nullable<short> iprogramarDe = new System.Nullable<short>(0);

        private System.Nullable<short> iprogramarA = new System.Nullable<short>(0);

        /// <summary>
        /// The default is a wrapped `new DateTime()`, which is DateTime.MinValue (0001-01-01
        /// 00:00). An object made with the empty constructor therefore has a date present, not
        /// null, until StartNullDto runs.
        /// </summary>
        private System.Nullable<System.DateTime> dvigenteDe = new System.Nullable<System.DateTime>(new System.DateTime());

        private System.Nullable<System.DateTime> dvigenteA = new System.Nullable<System.DateTime>(new System.DateTime());

        public EvDTipoEvaluacionDto()
        { }


        /// <summary>
        /// Wraps each plain argument in a Nullable, so every field set here holds a value. Only the
        /// setters or StartNullDto can make a field null.
        /// </summary>
        public EvDTipoEvaluacionDto(short icveTipoEvaluacion, String sdsTipoEvaluacion, short iprogramarDe, short iprogramarA, System.DateTime dvigenteDe, System.DateTime dvigenteA)
        {
            this.icveTipoEvaluacion = new System.Nullable<short>(icveTipoEvaluacion);
				this.sdsTipoEvaluacion = sdsTipoEvaluacion;
				this.iprogramarDe = new System.Nullable<short>(iprogramarDe);
				this.iprogramarA = new System.Nullable<short>(iprogramarA);
				this.dvigenteDe = new System.Nullable<System.DateTime>(dvigenteDe);
				this.dvigenteA = new System.Nullable<System.DateTime>(dvigenteA);
        }

        /// <summary>
        /// Copies field by field. The fields are Nullable structs or strings, so assigning a copy's
        /// properties later leaves the source unchanged.
        /// </summary>
        public EvDTipoEvaluacionDto(EvDTipoEvaluacionDto dto)
        {
            this.icveTipoEvaluacion = dto.icveTipoEvaluacion;
            this.sdsTipoEvaluacion = dto.sdsTipoEvaluacion;
            this.iprogramarDe = dto.iprogramarDe;
            this.iprogramarA = dto.iprogramarA;
            this.dvigenteDe = dto.dvigenteDe;
            this.dvigenteA = dto.dvigenteA;
        }
        
        public System.Nullable<short> iCveTipoEvaluacion
        {
            get { return icveTipoEvaluacion; }
            set { this.icveTipoEvaluacion = value; }
        }
        
        public String sDsTipoEvaluacion
        {
            get { return sdsTipoEvaluacion; }
            set { this.sdsTipoEvaluacion = value; }
        }
        
        public System.Nullable<short> iProgramarDe
        {
            get { return iprogramarDe; }
            set { this.iprogramarDe = value; }
        }
        
        public System.Nullable<short> iProgramarA
        {
            get { return iprogramarA; }
            set { this.iprogramarA = value; }
        }
        
        public System.Nullable<System.DateTime> dVigenteDe
        {
            get { return dvigenteDe; }
            set { this.dvigenteDe = value; }
        }
        
        public System.Nullable<System.DateTime> dVigenteA
        {
            get { return dvigenteA; }
            set { this.dvigenteA = value; }
        }

        //METODOS        
        public override String ToString()
        {
            // Null fields concatenate as empty text, so after StartNullDto the part after the base
            // text is just "||||||". Dates print in the current culture's default format.
            String result = "";
            result += base.ToString();
            result += this.iCveTipoEvaluacion + "|";
            result += this.sDsTipoEvaluacion + "|";
            result += this.iProgramarDe + "|";
            result += this.iProgramarA + "|";
            result += this.dVigenteDe + "|";
            result += this.dVigenteA + "|";
            return result;
        }

        public override void StartNullDto()
        {
            this.iCveTipoEvaluacion = null;
            this.sDsTipoEvaluacion = null;
            this.sDsTipoEvaluacion = null;
            this.iProgramarDe = null;
            this.iProgramarA = null;
            this.dVigenteDe = null;
            this.dVigenteA = null;
        }
    }
}

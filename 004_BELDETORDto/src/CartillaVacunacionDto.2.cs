/*
 * Represents one dose record with nine values: sCURPNino, vaccine and dose keys, dFechaProg,
 * dFechaAplic, observations, scheme and application-type keys, and the bReprogramada flag. The
 * dates and the two numeric keys are nullable, so StartNullDto can clear them, while the flag is a
 * plain bool. Values come in through the nine-argument constructor, the copy constructor or the
 * unchecked setters. ToString renders them pipe-separated after the base class text.
 */
using System;

namespace BELDETOR.Dto
{
    public class CartillaVacunacionDto: AbstractDto
    {
        string scurpNino = "";
        string scveVacuna = "";
        string scveDosis = "";
        /// <summary>
        /// Both dates start at the instance's construction time, not null. They become null only
        /// through a setter or StartNullDto.
        /// </summary>
        DateTime? dfechaProg = DateTime.Now;
        DateTime? dfechaAplic = DateTime.Now;
        string sobservaciones = "";
        /// <summary>
        /// The nullable keys start at 0, which counts as a value, so HasValue stays true until a
        /// setter or StartNullDto stores null.
        /// </summary>
        int? icveEsquemaVacunacion = 0;
        int? icveTipoAplicacionDosis = 0;
        /// <summary>
        /// This field is a plain bool, so it can never be null and false is its only reset value.
        /// </summary>
        bool breprogramada = false;

        //Ctors

        public CartillaVacunacionDto()
        { 
        } 
 
        /// <summary>
        /// The date and key parameters are non-nullable, so this constructor never produces the
        /// null state. It converts them implicitly when storing them in the nullable fields.
        /// </summary>
        public CartillaVacunacionDto(string scurpNino, string scveVacuna, string scveDosis, DateTime dfechaProg, DateTime dfechaAplic, string sobservaciones, int icveEsquemaVacunacion, int icveTipoAplicacionDosis, bool breprogramada) 
        { 
                this.scurpNino=scurpNino; 
                this.scveVacuna=scveVacuna; 
                this.scveDosis=scveDosis; 
                this.dfechaProg=dfechaProg; 
                this.dfechaAplic=dfechaAplic; 
                this.sobservaciones=sobservaciones; 
                this.icveEsquemaVacunacion=icveEsquemaVacunacion; 
                this.icveTipoAplicacionDosis=icveTipoAplicacionDosis; 
                this.breprogramada=breprogramada; 
        } 
 
        /// <summary>
        /// Copies all nine fields, null ones included. A null argument throws
        /// NullReferenceException.
        /// </summary>
        public CartillaVacunacionDto(CartillaVacunacionDto dto) 
        { 
            this.scurpNino = dto.scurpNino; 
            this.scveVacuna = dto.scveVacuna; 
            this.scveDosis = dto.scveDosis; 
            this.dfechaProg = dto.dfechaProg; 
            this.dfechaAplic = dto.dfechaAplic; 
            this.sobservaciones = dto.sobservaciones; 
            this.icveEsquemaVacunacion = dto.icveEsquemaVacunacion; 
            this.icveTipoAplicacionDosis = dto.icveTipoAplicacionDosis; 
            this.breprogramada = dto.breprogramada; 
        }
        //Getters y setters

        public string sCURPNino 
        { 
            get 
            { 
                return scurpNino; 
            } 
            set
            { 
                this.scurpNino = value; 
            } 
        } 
 
 
        public string sCveVacuna 
        { 
            get 
            { 
                return scveVacuna; 
            } 
            set
            { 
                this.scveVacuna = value; 
            } 
        } 
 
 
        public string sCveDosis 
        { 
            get 
            { 
                return scveDosis; 
            } 
            set
            { 
                this.scveDosis = value; 
            } 
        } 
 
 
        public DateTime? dFechaProg 
        { 
            get 
            { 
                return dfechaProg; 
            } 
            set
            { 
                this.dfechaProg = value; 
            } 
        } 
 
 
        public DateTime? dFechaAplic 
        { 
            get 
            { 
                return dfechaAplic; 
            } 
            set
            { 
                this.dfechaAplic = value; 
            } 
        } 
 
 
        public string sObservaciones 
        { 
            get 
            { 
                return sobservaciones; 
            } 
            set
            { 
                this.sobservaciones = value; 
            } 
        } 
 
 
        public int? iCveEsquemaVacunacion 
        { 
            get 
            { 
                return icveEsquemaVacunacion; 
            } 
            set
            { 
                this.icveEsquemaVacunacion = value; 
            } 
        } 
 
 
        public int? iCveTipoAplicacionDosis 
        { 
            get 
            { 
                return icveTipoAplicacionDosis; 
            } 
            set
            { 
                this.icveTipoAplicacionDosis = value; 
            } 
        } 
 
 
        public bool bReprogramada 
        { 
            get 
            { 
                return breprogramada; 
            } 
            set
            { 
                this.breprogramada = value; 
            } 
        }

        //resto
        public override string ToString() 
        { 
            // A date or key with no value adds an empty string, because Nullable ToString returns
            // "" when empty. After StartNullDto the output is the base text followed by
            // "||||||||False|": eight empty segments, then the flag.
            string SharpToString = ""; 
 
            SharpToString += base.ToString(); 
            SharpToString+= this.sCURPNino + "|"; 
            SharpToString+= this.sCveVacuna + "|"; 
            SharpToString+= this.sCveDosis + "|"; 
            SharpToString+= this.dFechaProg.ToString() + "|"; 
            SharpToString+= this.dFechaAplic.ToString() + "|"; 
            SharpToString+= this.sObservaciones + "|"; 
            SharpToString+= this.iCveEsquemaVacunacion.ToString() + "|"; 
            SharpToString+= this.iCveTipoAplicacionDosis.ToString() + "|"; 
            SharpToString+= this.bReprogramada.ToString() + "|"; 
 
            return SharpToString ; 

        }

        /// <summary>
        /// Overrides the base class hook to put the record into an empty state. The order of the
        /// assignments does not matter, because each setter only stores its value.
        /// </summary>
        public override  void StartNullDto() 
        { 
			this.sCURPNino=null; 
			this.sCveVacuna=null; 
			this.sCveDosis=null; 
			this.dFechaProg=null; 
			this.dFechaAplic=null; 
			this.sObservaciones=null; 
			this.iCveEsquemaVacunacion=null; 
			this.iCveTipoAplicacionDosis=null; 
			this.bReprogramada=false; 
        } 
    }
}

using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Links a CURP to a room key with a start date, an end date and a send flag. It defines no
    /// StartNullDto of its own.
    /// </summary>
    public class PersonalSalaDto : AbstractDto
    {
        #region Atributos
        private System.Int32 iconsecutivo = 0;
        private string scurp = "";
        private string scveNumeroSala = "";
        /// <summary>
        /// Both dates start at DateTime.MinValue. This class does not compare dfechaFin with
        /// dfechaIncio.
        /// </summary>
        private System.DateTime dfechaIncio = new DateTime();
        private System.DateTime dfechaFin = new DateTime();
        /// <summary>
        /// Starts as false, not null. The full constructor takes a plain bool, so only the bEnviar
        /// setter can make this null.
        /// </summary>
        private bool? benviar = false; 
        #endregion

        #region Constructores

        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public PersonalSalaDto()
        { }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="iconsecutivo"></param>
        /// <param name="scurp"></param>
        /// <param name="scveNumeroSala"></param>
        /// <param name="dfechaIncio"></param>
        /// <param name="dfechaFin"></param>
        /// <param name="benviar"></param>
        public PersonalSalaDto(Int32 iconsecutivo, string scurp, string scveNumeroSala, DateTime dfechaIncio, DateTime dfechaFin, bool benviar)
        {
            // Values are stored as given, so a null CURP or room key passes straight through.
            this.iconsecutivo = iconsecutivo;
            this.scurp = scurp;
            this.scveNumeroSala = scveNumeroSala;
            this.dfechaIncio = dfechaIncio;
            this.dfechaFin = dfechaFin;
            this.benviar = benviar; 
        }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public PersonalSalaDto(PersonalSalaDto dto)
        {
            this.iconsecutivo = dto.iconsecutivo;
            this.scurp = dto.scurp;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.dfechaIncio = dto.dfechaIncio;
            this.dfechaFin = dto.dfechaFin;
            this.benviar = dto.benviar;
        } 
        #endregion 

        #region Propiedades
        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad iConsecutivo
        /// </summary>
        public System.Int32 iConsecutivo
        {
            get { return iconsecutivo; }
            set { this.iconsecutivo = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCurp
        /// </summary>
        public string sCurp
        {
            get { return scurp; }
            set { this.scurp = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCveNumeroSala
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { this.scveNumeroSala = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad dFechaIncio
        /// </summary>
        public System.DateTime dFechaIncio
        {
            get { return dfechaIncio; }
            set { this.dfechaIncio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad dFechaFin
        /// </summary>
        public System.DateTime dFechaFin
        {
            get { return dfechaFin; }
            set { this.dfechaFin = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad bEnviar
        /// </summary>
        public bool? bEnviar
        {
            get { return benviar; }
            set { this.benviar = value; }
        } 
        #endregion 

        //METODOS
        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override String ToString()
        {
            String result = "";
            result += base.ToString();
            // For example, consecutive 7, room "A1" and send true give
            // "7|<curp>|A1|<start>|<end>|True|". A null bEnviar leaves the last slot empty. Both
            // dates follow the current culture's short date pattern.
            result += this.iConsecutivo.ToString() + "|";
            result += this.sCurp + "|";
            result += this.sCveNumeroSala + "|";
            result += this.dFechaIncio.ToShortDateString() + "|";
            result += this.dFechaFin.ToShortDateString() + "|";            
            result += this.bEnviar + "|";            
            return result;
        }
    }
}

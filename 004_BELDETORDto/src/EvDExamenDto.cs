/*
 * Holds one exam record as a mutable data carrier with nine fields behind get/set properties: two
 * codes, an age range given as two nullable numbers each paired with a unit string, a description,
 * and a validity window given as two nullable dates. Callers fill it through the full constructor,
 * through the parameterless one plus setters, or by copying another instance. StartNullDto then
 * blanks every field at once. ToString puts the base class text first and then the fields in
 * declaration order, as one pipe-delimited line.
 */
using System;
namespace BELDETOR.Dto
{
    public class EvDExamenDto : AbstractDto
    {
        private string scveExamen="";
        private string scveNumeroSala="";
        /// <summary>
        /// The age and date fields start as non-null values (0 and DateTime.MinValue), so a fresh
        /// instance never reads as null. Only StartNullDto, or a setter given null, makes them
        /// null.
        /// </summary>
        private int? iedadMinima=new Nullable<int>(0);
        private string sunidadEdadMinima="";
        private int? iedadMaxima=new Nullable<int>(0);
        private string sunidadEdadMaxima="";
        private string sdescripcion="";
        private System.DateTime? dvigenteDe=new Nullable<System.DateTime>(System.DateTime.MinValue);
        private System.DateTime? dvigenteA=new Nullable<System.DateTime>(System.DateTime.MinValue);

        /// <summary> Constructor normal
        ///
        /// </summary>		
        public EvDExamenDto() : base() { }

        /// <summary> Constructor completo
        ///
        /// </summary>		
        public EvDExamenDto(string scveExamen, string scveNumeroSala, int iedadMinima, string sunidadEdadMinima, int iedadMaxima, string sunidadEdadMaxima, string sdescripcion, System.DateTime dvigenteDe, System.DateTime dvigenteA) {
            // Ages and dates arrive as non-nullable values and are wrapped, so this constructor
            // can never leave them null. With no explicit initializer, the base part comes from
            // the implicit parameterless base constructor.
            this.scveExamen = scveExamen;
            this.scveNumeroSala = scveNumeroSala;
            this.iedadMinima = new Nullable<int>(iedadMinima);
            this.sunidadEdadMinima = sunidadEdadMinima;
            this.iedadMaxima = new Nullable<int>(iedadMaxima);
            this.sunidadEdadMaxima = sunidadEdadMaxima;
            this.sdescripcion = sdescripcion;
            this.dvigenteDe = new Nullable<System.DateTime>(dvigenteDe);
            this.dvigenteA = new Nullable<System.DateTime>(dvigenteA);
        }

        /// <summary>
        /// Constructor de copia
        /// </summary>
        /// <param name="dto"></param>
        public EvDExamenDto(EvDExamenDto dto)
        {
            // A null dto throws NullReferenceException on this first access. Nullable ints and
            // dates are value types and strings are immutable, so a later setter call on either
            // instance leaves the other unchanged. The base part is built by the parameterless
            // base constructor, not copied from dto.
            this.scveExamen = dto.scveExamen;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.iedadMinima = dto.iedadMinima;
            this.sunidadEdadMinima = dto.sunidadEdadMinima;
            this.iedadMaxima = dto.iedadMaxima;
            this.sunidadEdadMaxima = dto.sunidadEdadMaxima;
            this.sdescripcion = dto.sdescripcion;
            this.dvigenteDe = dto.dvigenteDe;
            this.dvigenteA = dto.dvigenteA;
        }

        /// <summary> Property sCveExamen (string)
        /// 
        /// </summary>
        public string sCveExamen
        {
            get { return scveExamen; }
            set { scveExamen = value; }
        }
        
        /// <summary> Property sCveNumeroSala (string)
        /// 
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }
        
        /// <summary> Property iEdadMinima (int)
        /// 
        /// </summary>
        public int? iEdadMinima
        {
            get { return iedadMinima; }
            set { iedadMinima = value; }
        }
        
        /// <summary> Property sUnidadEdadMinima (string)
        /// 
        /// </summary>
        public string sUnidadEdadMinima
        {
            get { return sunidadEdadMinima; }
            set { sunidadEdadMinima = value; }
        }
        
        /// <summary> Property iEdadMaxima (int)
        /// 
        /// </summary>
        public int? iEdadMaxima
        {
            get { return iedadMaxima; }
            set { iedadMaxima = value; }
        }
        
        /// <summary> Property sUnidadEdadMaxima (string)
        /// 
        /// </summary>
        public string sUnidadEdadMaxima
        {
            get { return sunidadEdadMaxima; }
            set { sunidadEdadMaxima = value; }
        }
        
        /// <summary> Property sDescripcion (string)
        /// 
        /// </summary>
        public string sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }
        
        /// <summary> Property dVigenteDe (DateTime)
        /// 
        /// </summary>
        public DateTime? dVigenteDe
        {
            get { return dvigenteDe; }
            set { dvigenteDe = value; }
        }
        
        /// <summary> Property dVigenteA (DateTime)
        /// 
        /// </summary>
        public DateTime? dVigenteA
        {
            get { return dvigenteA; }
            set { dvigenteA = value; }
        }

        /// <summary> Método que regresa la información del objeto en forma de tabla.
        /// 
        /// </summary>
        public override string ToString()
        {
            // Each value is followed by "|", so the line ends with a trailing pipe. A null string
            // or null nullable adds nothing, and the dates use the current culture's format.
            // Example: codes "E1" and "S2", ages 3 "M" and 6 "A", and an empty description give
            // the base text + "E1|S2|3|M|6|A||", followed by the two formatted dates, each with
            // its own pipe.
            string s = "";
            s = s + base.ToString();
            s = s + this.sCveExamen + "|";
            s = s + this.sCveNumeroSala + "|";
            s = s + this.iEdadMinima + "|";
            s = s + this.sUnidadEdadMinima + "|";
            s = s + this.iEdadMaxima + "|";
            s = s + this.sUnidadEdadMaxima + "|";
            s = s + this.sDescripcion + "|";
            s = s + this.dVigenteDe + "|";
            s = s + this.dVigenteA + "|";
            return s;
        }

        /// <summary>
        /// Establece todos los atributos a nulos.
        /// </summary>
        public override void StartNullDto()
        {
            // Set through the properties, these nulls replace the defaults of "", 0 and
            // DateTime.MinValue. Afterwards ToString yields the base text followed by nine bare
            // pipes.
            sCveExamen = null;
            sCveNumeroSala = null;
            iEdadMinima = null;
            sUnidadEdadMinima = null;
            iEdadMaxima = null;
            sUnidadEdadMaxima = null;
            sDescripcion = null;
            dVigenteDe = null;
            dVigenteA = null;
        }
    }
}

/*
 * Holds the identity, address, phone and photo data of an authorized person, plus a separate name
 * string kept in snombreAseg. The full constructor and the copy constructor set every field.
 * ToString joins all the values into one pipe-delimited line after the base text, and StartNullDto
 * sets every value to null. State passes between instances only through the copy constructor,
 * which shares the photo array rather than duplicating it.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonaAutorizadaDto : AbstractDto
    {
        /// <summary>
        /// Unlike the string fields, which start as "", the photo has no initializer and is null
        /// until it is assigned.
        /// </summary>
        private byte[] btfoto ;
		private String scurp="";
		private String sapellidoPaterno="";
		private String sapellidoMaterno="";
		private String scvePersonaAutorizada="";
		private String snombre="";
		private String scalle="";
		private String snumeroExterior="";
		private String snumeroInterior="";
		private String scolonia="";
		private String scodigoPostal="";
		private String stelefonoCasa="";
		private String stelefonoTrabajo="";
		private String sextension="";
		/// <summary>
		/// The state and municipality keys are nullable and start at 0. They become null only
		/// through StartNullDto or the property setters.
		/// </summary>
		private Int16? sicveEntidadFederativa=0;
		private Int16? sicveMunicipio =0;
        private String snombreAseg = "";
		
		
		public PersonaAutorizadaDto() {}
    
		/// <summary>
		/// Parameters map one to one onto the fields in declaration order. The two keys are plain
		/// Int16 here, so this constructor can never leave them null. A caller passing null strings
		/// stores null, since nothing is checked.
		/// </summary>
		public PersonaAutorizadaDto(String scurp, String sapellidoPaterno, String sapellidoMaterno, String scvePersonaAutorizada,
								    String snombre, String scalle, String snumeroExterior, String snumeroInterior, String scolonia,
								    String scodigoPostal, String stelefonoCasa, String stelefonoTrabajo, String sextension,
								    Int16 sicveEntidadFederativa, Int16 sicveMunicipio, byte[] btfoto, String snombreAseg)
		{
			this.scurp = scurp;
			this.sapellidoPaterno = sapellidoPaterno;
			this.sapellidoMaterno = sapellidoMaterno;
			this.scvePersonaAutorizada = scvePersonaAutorizada;
			this.snombre = snombre;
			this.scalle= scalle;
			this.snumeroExterior = snumeroExterior;
			this.snumeroInterior = snumeroInterior;
			this.scolonia = scolonia;
			this.scodigoPostal = scodigoPostal;
			this.stelefonoCasa = stelefonoCasa;
			this.stelefonoTrabajo = stelefonoTrabajo;
			this.sextension = sextension;
			this.sicveEntidadFederativa= sicveEntidadFederativa;
			this.sicveMunicipio= sicveMunicipio;
			// The array reference is stored as given, so the caller and this object share the same
			// bytes, and later changes through either one are visible to both.
			this.btfoto= btfoto;
            this.snombreAseg = snombreAseg;
		}
		/// <summary>
		/// Field-by-field copy that runs the implicit parameterless base constructor, so no base
		/// state is copied from the source. The photo array is shared with the source, not cloned.
		/// </summary>
		public PersonaAutorizadaDto(PersonaAutorizadaDto dto)
		{
			this.scurp = dto.scurp;
			this.sapellidoPaterno = dto.sapellidoPaterno;
			this.sapellidoMaterno = dto.sapellidoMaterno;
			this.scvePersonaAutorizada = dto.scvePersonaAutorizada;
			this.snombre = dto.snombre;
			this.scalle= dto.scalle;
			this.snumeroExterior = dto.snumeroExterior;
			this.snumeroInterior = dto.snumeroInterior;
			this.scolonia = dto.scolonia;
			this.scodigoPostal = dto.scodigoPostal;
			this.stelefonoCasa = dto.stelefonoCasa;
			this.stelefonoTrabajo = dto.stelefonoTrabajo;
			this.sextension = dto.sextension;
			this.sicveEntidadFederativa= dto.sicveEntidadFederativa;
			this.sicveMunicipio= dto.sicveMunicipio;
			this.btfoto= dto.btfoto;
            this.snombreAseg = dto.snombreAseg;
    	 }
        public String sNombreAseg
        {
            get{ return this.snombreAseg;}
            set{ this.snombreAseg= value;}
        }
		public String sCURP 
		{
			get{ return this.scurp;}
			set{ this.scurp= value;}
		}
    
		public String sApellidoPaterno 
		{
			get{ return this.sapellidoPaterno;}
			set{ this.sapellidoPaterno= value;}
		}
    
		public String sApellidoMaterno 
		{
			get{ return this.sapellidoMaterno;}
			set{ this.sapellidoMaterno= value;}
		}
    
		public String sCvePersonaAutorizada 
		{
			get{ return this.scvePersonaAutorizada;}
			set{ this.scvePersonaAutorizada= value;}
		}
    
		public String sNombre 
		{
			get{ return this.snombre;}
			set{ this.snombre= value;}
		}
    
		public String sCalle 
		{
			get{ return this.scalle;}
			set{ this.scalle= value;}
		}
    
		public String sNumeroExterior 
		{
			get{ return this.snumeroExterior;}
			set{ this.snumeroExterior= value;}
		}
    
		public String sNumeroInterior 
		{
			get{ return this.snumeroInterior;}
			set{ this.snumeroInterior= value;}
		}
    
		public String sColonia 
		{
			get{ return this.scolonia;}
			set{ this.scolonia= value;}
		}
    
		public String sCodigoPostal 
		{
			get{ return this.scodigoPostal;}
			set{ this.scodigoPostal= value;}
		}
    
		public String sTelefonoCasa 
		{
			get{ return this.stelefonoCasa;}
			set{ this.stelefonoCasa= value;}
		}
    
		public String sTelefonoTrabajo 
		{
			get{ return this.stelefonoTrabajo;}
			set{ this.stelefonoTrabajo= value;}
		}
    
		public String sExtension 
		{
			get{ return this.sextension;}
			set{ this.sextension= value;}
		}
    
		public Int16? siCveEntidadFederativa 
		{
			get{ return this.sicveEntidadFederativa;}
			set{ this.sicveEntidadFederativa= value;}
		}
    
		public Int16? siCveMunicipio 
		{
			get{ return this.sicveMunicipio;}
			set{ this.sicveMunicipio= value;}
		}
    
		public byte[] btFoto
		{
			get{ return this.btfoto;}
			set{ this.btfoto= value;}
		}
        public override string ToString()
        {
            String dtoString = "";
            dtoString += base.ToString();
            dtoString += sCURP + "|";
            dtoString += sApellidoPaterno + "|";
            dtoString += sApellidoMaterno + "|";
            dtoString += sCvePersonaAutorizada + "|";
            dtoString += sNombre + "|";
            dtoString += sCalle + "|";
            dtoString += sNumeroExterior + "|";
            dtoString += sNumeroInterior + "|";
            dtoString += sColonia + "|";
            dtoString += sCodigoPostal + "|";
            dtoString += sTelefonoCasa + "|";
            dtoString += sTelefonoTrabajo + "|";
            dtoString += sExtension + "|";
            dtoString += siCveEntidadFederativa + "|";
            dtoString += siCveMunicipio + "|";
            // Appending a byte array calls the array's own ToString, which gives its type name
            // rather than the image contents. A null photo gives an empty segment.
            dtoString += btFoto + "|";
            dtoString += sNombreAseg + "|";

            return dtoString;
        }

       /// <summary>
       /// Sets all seventeen values to null, some through properties and some directly through
       /// fields, with the same effect either way. This override contains no call to
       /// base.StartNullDto.
       /// </summary>
       public override void StartNullDto() 
        {
            sCURP = null;
    		sapellidoPaterno = null; 
    		sapellidoMaterno = null; 
    		scvePersonaAutorizada=null; 
    		snombre=null;
    		scalle= null; 
    		snumeroExterior = null; 
    		snumeroInterior = null; 
    		scolonia = null;
    		scodigoPostal = null; 
    		stelefonoCasa = null;
    		stelefonoTrabajo=null; 
    		sextension = null; 
    		sicveEntidadFederativa=null; 
    		sicveMunicipio=null;
    		btFoto=null;
            sNombreAseg = null;
        }
    }
}

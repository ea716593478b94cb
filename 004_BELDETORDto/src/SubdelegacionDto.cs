/*
 * Defines two transfer objects derived from AbstractDto. One holds a subdelegation's keys,
 * description and postal address as strings; the other holds two license keys and an activation
 * flag for each. Both keep their values in private fields behind get/set properties and accept
 * them through constructors or setters. ToString renders each one as the base text followed by
 * every value and a pipe.
 */
using System;

namespace BELDETOR.Dto
{							
    #region SubdelegacionDto
	public class SubdelegacionDto: AbstractDto
	{

		/// <summary>
		/// All nine key and address strings start empty, so an instance built without arguments
		/// prints nine empty columns.
		/// </summary>
		private String scveDelegacion = "";
		private String scveSubdelegacion = "";
		private String sdescripcion = "";
		private String scalle = "";
		private String snumeroExterior = "";
		private String snumeroInterior = "";
		private String scodigoPostal = "";
		private String scolonia = "";
		private String sciudad = "";

		//Constructores
		
		public SubdelegacionDto(){}
		
		/// <summary>
		/// Assigns the arguments in the order given, without checks. A null argument is stored as
		/// null and later prints as an empty column.
		/// </summary>
		public SubdelegacionDto(String scveDelegacion,
		                        String scveSubdelegacion,
		                        String sdescripcion,
		                        String scalle,
		                        String snumeroExterior,
		                        String snumeroInterior,
		                        String scodigoPostal,
		                        String scolonia,
		                        String sciudad) 
		{
			this.scveDelegacion = scveDelegacion;
			this.scveSubdelegacion = scveSubdelegacion;
			this.sdescripcion = sdescripcion;
			this.scalle = scalle;
			this.snumeroExterior = snumeroExterior;
			this.snumeroInterior = snumeroInterior;
			this.scodigoPostal = scodigoPostal;
			this.scolonia = scolonia;
			this.sciudad = sciudad;
		}
		
        /// <summary>
        /// Copies the nine fields declared here. Strings are immutable, so changing one copy
        /// through a setter later leaves the other unchanged.
        /// </summary>
        public SubdelegacionDto(SubdelegacionDto dto)
        {
			scveDelegacion = dto.scveDelegacion;
			scveSubdelegacion = dto.scveSubdelegacion;
			sdescripcion = dto.sdescripcion;
			scalle = dto.scalle;
			snumeroExterior = dto.snumeroExterior;
			snumeroInterior = dto.snumeroInterior;
			scodigoPostal = dto.scodigoPostal;
			scolonia = dto.scolonia;
			sciudad = dto.sciudad;
		}

		// Methods
		
		///<summary>
        /// Gets  set scveDelegacion.
        /// </summary>
		public String sCveDelegacion 
		{ 
			get { return scveDelegacion; } 
			set { scveDelegacion = value; } 
		} 

		///<summary>
        /// Gets  set scveSubdelegacion.
        /// </summary>
		public String sCveSubdelegacion 
		{ 
			get { return scveSubdelegacion; } 
			set { scveSubdelegacion = value; } 
		} 

		///<summary>
        /// Gets  set sdescripcion.
        /// </summary>
		public String sDescripcion 
		{ 
			get { return sdescripcion; } 
			set { sdescripcion = value; } 
		} 

		///<summary>
        /// Gets  set scalle.
        /// </summary>
		public String sCalle 
		{ 
			get { return scalle; } 
			set { scalle = value; } 
		} 

		///<summary>
        /// Gets  set snumeroExterior.
        /// </summary>
		public String sNumeroExterior 
		{ 
			get { return snumeroExterior; } 
			set { snumeroExterior = value; } 
		} 

		///<summary>
        /// Gets  set snumeroInterior.
        /// </summary>
		public String sNumeroInterior 
		{ 
			get { return snumeroInterior; } 
			set { snumeroInterior = value; } 
		} 

		///<summary>
        /// Gets  set scodigoPostal.
        /// </summary>
		public String sCodigoPostal 
		{ 
			get { return scodigoPostal; } 
			set { scodigoPostal = value; } 
		} 

		///<summary>
        /// Gets  set scolonia.
        /// </summary>
		public String sColonia 
		{ 
			get { return scolonia; } 
			set { scolonia = value; } 
		} 

		///<summary>
        /// Gets  set sciudad.
        /// </summary>
		public String sCiudad 
		{ 
			get { return sciudad; } 
			set { sciudad = value; } 
		} 

		/// <summary>
		/// Returns the data of the table SubdelegacionDto as text
		/// </summary>
		public override String ToString()
		{
			// For example, with delegacion "01", subdelegacion "02" and the other seven values
			// empty, this method adds 01|02||||||||, one pipe after each of the nine values in
			// declaration order.
			String cadena = "";
				
			cadena += base.ToString();
			
			cadena += sCveDelegacion + "|";
			cadena += sCveSubdelegacion + "|";
			cadena += sDescripcion + "|";
			cadena += sCalle + "|";
			cadena += sNumeroExterior + "|";
			cadena += sNumeroInterior + "|";
			cadena += sCodigoPostal + "|";
			cadena += sColonia + "|";
			cadena += sCiudad + "|";

			return cadena;
		}		
	}
    #endregion

    #region LicenciaBiometricosDto
    public class LicenciaBiometricosDto: AbstractDto
    {
	
		/// <summary>
		/// Both keys start empty and both activation flags start false.
		/// </summary>
		private string scveExtractor = "";
		private string scveMatcher = "";
		private bool bactivadoExtractor = false;
		private bool bactivadoMatcher = false;
		
		public LicenciaBiometricosDto(){}
		
		/// <summary>
		/// Sets only the two keys. The activation flags keep their initial false values and are
		/// changed only through their properties or the copy constructor.
		/// </summary>
		public LicenciaBiometricosDto(string scveExtractor,string scveMatcher)
		{
			this.scveExtractor=scveExtractor;
			this.scveMatcher=scveMatcher;
			this.bactivadoExtractor=bactivadoExtractor;
			this.bactivadoMatcher=bactivadoMatcher;
		}
		public LicenciaBiometricosDto(LicenciaBiometricosDto dto)
		{
			scveExtractor=dto.scveExtractor;
			scveMatcher=dto.scveMatcher;
			bactivadoExtractor=dto.bactivadoExtractor;
			bactivadoMatcher=dto.bactivadoMatcher;
		}
	
		public String sCveExtractor
		{
			get { return scveExtractor;}
			set { scveExtractor=value;}
		}
		public String sCveMatcher
		{
			get { return scveMatcher;}
			set { scveMatcher=value;}
		}
		public bool bActivadoExtractor
		{
			get { return bactivadoExtractor;}
			set { bactivadoExtractor=value;}
		}
		public bool bActivadoMatcher
		{
			get { return bactivadoMatcher;}
			set { bactivadoMatcher=value;}
		}
	
	    //Methods
	    public override String ToString()
		{
			// Reads the fields directly rather than through the properties, which return the same
			// values. The booleans print as True or False.
			String cadena="";
				
			cadena+=base.ToString();
			
			cadena += scveExtractor + "|";
			cadena += scveMatcher + "|";
			cadena += bactivadoExtractor + "|";
			cadena += bactivadoMatcher + "|";

			return cadena;
		}
	
	}
    #endregion
}

/*
 * Carries four string values for one insured person. The two constructors that take arguments fill
 * them through the public properties. ToString joins part of them into a pipe-delimited line after
 * the base class text.
 */
namespace BELDETOR.Dto
{
	public class AseguradoSINDODto:AbstractDto
	{
		
		private string snSS;
		private string sdelegacionSINDO;
		private string sregistroPatronalSINDO;
		private string snombreAseguradoSINDO;
		
		/// <summary>
		/// Constructor Vacio
		/// </summary>
		public AseguradoSINDODto()
		{
			
		}
		
		/// <summary>
		/// Constructor con parámetros
		/// </summary>
		public AseguradoSINDODto(string NSS, string delegacionSINDO,
		                         string registroPatronalSINDO, string nombreAseguradoSINDO)
		{
			this.sNSS = NSS;
			this.sDelegacionSINDO = delegacionSINDO;
			this.sRegistroPatronalSINDO = registroPatronalSINDO;
			this.sNombreAseguradoSINDO = nombreAseguradoSINDO;
		}
		
		
		/// <summary>
		/// Constructor con parámetros DTO
		/// </summary>
		/// <param name="dto"></param>
		public AseguradoSINDODto(AseguradoSINDODto dto)
		{
			// Copies each value from dto, which must not be null or the first read throws
			// NullReferenceException; later reassigning a property on either instance does not
			// change the other.
			this.sNSS = dto.sNSS;
			this.sDelegacionSINDO = dto.sDelegacionSINDO;
			this.sRegistroPatronalSINDO = dto.sRegistroPatronalSINDO;
			this.sNombreAseguradoSINDO = dto.sNombreAseguradoSINDO;
		}
		
		
		public string sNSS{
			get { return snSS; }
			set {snSS = value;}
		}
		
		public string sDelegacionSINDO{
			get { return sdelegacionSINDO; }
			set {sdelegacionSINDO = value;}
		}
		
		public string sRegistroPatronalSINDO{
			get { return sregistroPatronalSINDO; }
			set {sregistroPatronalSINDO = value;}
		}
		
		public string sNombreAseguradoSINDO{
			get { return snombreAseguradoSINDO; }
			set {snombreAseguradoSINDO = value;}
		}
		
		public override string ToString(){
			// Output is the base text followed by sDelegacionSINDO, sRegistroPatronalSINDO and
			// sNombreAseguradoSINDO, each followed by a pipe; sNSS is not written. A null value
			// concatenates as empty, so "07", null, "Ana" gives base + "07||Ana|".
			string msConcat ="";
			msConcat += base.ToString();
			msConcat += this.sDelegacionSINDO + "|";
			msConcat += this.sRegistroPatronalSINDO + "|";
			msConcat += this.sNombreAseguradoSINDO + "|";
			return msConcat;
		}
		
	}
}

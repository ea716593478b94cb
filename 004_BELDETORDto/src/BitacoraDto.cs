/*
 * Holds one log entry: an id, a user name, a type, a description and a timestamp. It can be built
 * empty, from all five values or as a copy of another entry, and it renders itself as a
 * pipe-delimited line.
 */
using System;

namespace BELDETOR.Dto
{

	public class BitacoraDto: AbstractDto
	{
		/// <summary>
		/// Strings start empty rather than null, so a default instance prints as base text followed
		/// by four pipes before the date.
		/// </summary>
		private string soidbitacora = "";
		private string snombreusuario = "";
		private string stipo = "";
		private string sdescripcion = "";
		/// <summary>
		/// The default timestamp is taken when the instance is created, so the parameterless
		/// constructor records its own creation time.
		/// </summary>
		private DateTime dfecha = DateTime.Now;
		
		public BitacoraDto()
		{
		}
		
		public BitacoraDto(string soidbitacora, string snombreusuario, string stipo, string sdescripcion, DateTime dfecha)
		{
			this.soidbitacora = soidbitacora;
			this.snombreusuario = snombreusuario;
			this.stipo = stipo;
			this.sdescripcion = sdescripcion;
			this.dfecha = dfecha;
		}
		
		/// <summary>
		/// Reads dto's private fields directly; a null dto throws NullReferenceException.
		/// </summary>
		public BitacoraDto(BitacoraDto dto)
		{
			this.soidbitacora = dto.soidbitacora;
			this.snombreusuario = dto.snombreusuario;
			this.stipo = dto.stipo;
			this.sdescripcion = dto.sdescripcion;
			this.dfecha = dto.dfecha;
		}
		
		public string sOIDBitacora{
			get{
				return this.soidbitacora;
			}
			set{
				this.soidbitacora = value;
			}
		}
		public string sNombreUsuario{
			get{
				return this.snombreusuario;
			}
			set{
				this.snombreusuario = value;
			}
		}
		public string sTipo{
			get{
				return this.stipo;
			}
			set{
				this.stipo = value;
			}
		}
		public string sDescripcion{
			get{
				return this.sdescripcion;
			}
			set{
				this.sdescripcion = value;
			}
		}
		public DateTime dFecha{
			get{
				return this.dfecha;
			}
			set{
				this.dfecha = value;
			}
		}
		
		public override string ToString(){
			string msConcat ="";
			msConcat += base.ToString();
			msConcat += this.sOIDBitacora + "|";
			msConcat += this.sNombreUsuario + "|";
			msConcat += this.sTipo + "|";
			msConcat += this.sDescripcion + "|";
			// dFecha is formatted with the current culture, so this part of the line varies with
			// machine settings.
			msConcat += this.dFecha + "|";
			return msConcat;
		}
	}
}

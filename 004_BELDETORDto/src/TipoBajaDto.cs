/*
 * Holds a removal-type code and its description. These are two strings that default to empty, set
 * through plain properties or the constructors. ToString writes both, pipe-terminated, after the
 * base class text.
 */
using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Represents a row of the 'TipoBaja' table. 
    /// </summary>
    public class TipoBajaDto: AbstractDto
    {
     	private string sdescripcion = "";
        private string scveTipoBaja = "";

        public TipoBajaDto() : base()
        {
        }


        public TipoBajaDto(string sdescripcion, string scveTipoBaja) : base() {
            this.sdescripcion = sdescripcion;
            this.scveTipoBaja = scveTipoBaja;
        }

        /// <summary>
        /// Reads dto's fields directly, so a null dto throws NullReferenceException.
        /// </summary>
        public TipoBajaDto(TipoBajaDto dto) {
            this.sdescripcion = dto.sdescripcion;
            this.scveTipoBaja = dto.scveTipoBaja;
        }


        #region Propiedades

        public string sDescripcion
        {
            get
            {
                return this.sdescripcion;
            }
            set
            {
                this.sdescripcion = value;
            }
        }


        public string sCveTipoBaja
        {
            get
            {
                return this.scveTipoBaja;
            }
            set
            {
                this.scveTipoBaja = value;
            }
        }
		#endregion

		#region To String

		/// <summary>
		/// The description comes before the code, for example "…Alta voluntaria|03|" for those two
		/// values.
		/// </summary>
		public override string ToString()
        {
            string representacion = "";
            representacion += base.ToString();
            representacion = representacion + this.sDescripcion + "|";
            representacion = representacion + this.sCveTipoBaja + "|";
            return representacion;
        }

        #endregion
    }
}

/*
 * Holds two Int16 keys, siCveMunicipio and siCveEntidadFederativa, together with a description
 * string. The constructors build it zeroed, from values or as a copy, and ToString joins the three
 * fields with pipes.
 */
using System;

namespace BELDETOR.Dto
{    public class MunicipioDto : AbstractDto {
        #region Atributos
        /// <summary>
        /// Int16 holds -32768 to 32767, so an int key must be cast down before it can be stored
        /// here.
        /// </summary>
        private Int16 sicveMunicipio=0;
            private Int16 sicveEntidadFederativa=0;
            private string sdescripcion="";
        #endregion
        #region Contructores
        public MunicipioDto() {
        }

        public MunicipioDto(Int16 sicveMunicipio, Int16 sicveEntidadFederativa, string sdescripcion) {
            this.sicveMunicipio = sicveMunicipio;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
            this.sdescripcion = sdescripcion;
        }

        public MunicipioDto(MunicipioDto dto) {
            this.sicveMunicipio = dto.sicveMunicipio;
            this.sicveEntidadFederativa = dto.sicveEntidadFederativa;
            this.sdescripcion = dto.sdescripcion;
        }
        #endregion
        #region Propiedades
        public Int16 siCveMunicipio {
            get { return this.sicveMunicipio; }
            set { this.sicveMunicipio = value; }
        }
        public Int16 siCveEntidadFederativa {
            get { return this.sicveEntidadFederativa; }
            set { this.sicveEntidadFederativa = value; }
        }
        public string sDescripcion {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }
		#endregion
        #region Metodos
        /// <summary>
        /// The keys are appended as numbers, so keys 5 and 9 with description "x" give the base
        /// text plus "5|9|x|".
        /// </summary>
        public override string ToString() {
            string cla = "";
            cla += base.ToString();
            cla = cla + this.siCveMunicipio + "|";
            cla = cla + this.siCveEntidadFederativa + "|";
            cla = cla + this.sDescripcion + "|";
            return cla;
        }
		#endregion
    }
}

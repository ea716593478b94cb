using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase de tipo Data Transfer Object
    /// </summary>
    public class AseguradoSINDODto:AbstractDto
    {
        #region Variables
        /// <summary>
        /// Fields start null. This class does not override StartNullDto, so calling it leaves every
        /// value unchanged.
        /// </summary>
        private string snSS;
        private string sdelegacionSINDO;
        private string sregistroPatronalSINDO;
        private string snombreAseguradoSINDO;
        #endregion

        #region Constructores
        /// <summary>
        /// Constructor por default
        /// </summary>
        public  AseguradoSINDODto () { }

        /// <summary>
        /// Constructor que recibe la clase con todos los parametros
        /// </summary>
        /// <param name="NSS">Número de Seguridad Social</param>
        /// <param name="delegacionSINDO">valor de delegación del asegurado en SINDO</param>
        /// <param name="registroPatronalSINDO">valor de registro patronal del asegurado en SINDO</param>
        /// <param name="nombreAseguradoSINDO">valor de nombre del asegurado registrado en SINDO</param>
        public AseguradoSINDODto (string NSS, string delegacionSINDO, string registroPatronalSINDO, string nombreAseguradoSINDO)
        {
            // Stores the four values as given; a null is accepted and traces as an empty slot.
            this.sNSS = NSS;
            this.sDelegacionSINDO = delegacionSINDO;
            this.sRegistroPatronalSINDO = registroPatronalSINDO;
            this.sNombreAseguradoSINDO = nombreAseguradoSINDO;
        }
        /// <summary>
        /// Constructor que recibe un objeto AseguradoSINDODto
        /// </summary>
        /// <param name="dto">Un objeto del tipo AseguradoSINDODto</param>
        public AseguradoSINDODto(AseguradoSINDODto dto)
        {
            // Strings are immutable, so sharing them with the source is enough for an independent
            // copy; the source must not be null.
            this.sNSS = dto.sNSS;
            this.sDelegacionSINDO = dto.sDelegacionSINDO;
            this.sRegistroPatronalSINDO = dto.sRegistroPatronalSINDO;
            this.sNombreAseguradoSINDO = dto.sNombreAseguradoSINDO;
        }
        #endregion

        #region DTO

        #region AseguradoSINDODto

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de Número de Seguridad Social
        /// </summary>
        public string sNSS
        {
            get { return snSS; }
            set { snSS = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor de la delegación asignada por SINDO
        /// </summary>
        public string sDelegacionSINDO
        {
            get { return sdelegacionSINDO; }
            set { sdelegacionSINDO = value; }
        }
        
        /// <summary>
        /// Propiedad String para obtener o asignar el valor del registro patronal asignada por SINDO
        /// </summary>
        public string sRegistroPatronalSINDO
        {
            get { return sregistroPatronalSINDO; }
            set { sregistroPatronalSINDO = value; }
        }

        /// <summary>
        /// Propiedad String para obtener o asignar el valor del nombre del asegurado registrado en SINDO
        /// </summary>
        public string sNombreAseguradoSINDO
        {
            get { return snombreAseguradoSINDO; }
            set { snombreAseguradoSINDO = value; }
        }
        #endregion
        #endregion

        /// <summary>
        /// Método que muestra toda la traza del objeto AseguradoSINDODto
        /// </summary>
        /// <returns>Retorna los datos del contenido de un registro en el siguiente orden:
        /// sDelegacionSINDO|sRegistroPatronalSINDO|sNombreAseguradoSINDO.</returns>
        public override string ToString()
        {
            // sNSS appears only in the reflection part inherited from AbstractDto; the pipe list
            // starts at the delegation.
            string traza = "";
            traza += base.ToString();
            traza += sDelegacionSINDO + "|";
            traza += sRegistroPatronalSINDO + "|";
            traza += sNombreAseguradoSINDO + "|";
            return traza;
        }
    }
}

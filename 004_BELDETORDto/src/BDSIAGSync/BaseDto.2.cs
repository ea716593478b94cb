/*
 * Base for the sync transfer objects. It holds an execution flag and a message, which default to
 * false and empty; derived classes inherit both.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync {
    [Serializable()]
    public class BaseDto {
        private bool bejecutado = false;
        private string smensaje = "";

        public BaseDto() { }
        
        public Boolean bEjecutado {
            get { return bejecutado; }
            set { bejecutado = value; }
        }

        public String sMensaje {
            get { return smensaje; }
            set { smensaje = value; }
        }


        /// <summary>
        /// Returns the runtime type's full name followed directly by the flag, with no separator
        /// between them. For example, a new DiscapacidadNinoDtoSync gives its full type name then
        /// "False|".
        /// </summary>
        public override String ToString() {
            String Separador = "";
            Separador += base.ToString();
            Separador += bEjecutado.ToString() + "|";
            return Separador;
        }

        public virtual void StartNullDto() {
            bEjecutado = false;
        }
    }
}

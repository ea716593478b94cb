using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Reflection;

namespace BELDETOR.Dto
{
    [DebuggerDisplay("")]
    public abstract class AbstractDto
    {
        ///<summary>
        ///	Constructor por defecto de esta clase.
        ///</summary>
        public AbstractDto()
        {
        }

        /// <summary>
		/// Metodo que genera un string con las propiedades del objeto
		/// </summary>
		public override string ToString()
		{
			PropertyInfo[] listado = this.GetType().GetProperties(BindingFlags.Instance| BindingFlags.Public);
			
			string resultado = this.GetType().FullName + ":";
			
			foreach (PropertyInfo pi in listado)
			{
				// A getter that throws is listed with an empty value instead of aborting the whole
				// text.
				try
				{
					string valorProp = string.Empty;
					
					// Null values print as empty quotes; the getter runs twice.
					if(pi.GetValue(this,null)!=null)
						valorProp = pi.GetValue(this,null).ToString();
					
					resultado = resultado + pi.Name + "=\"" + valorProp + "\" | ";
				}
				catch(Exception)
				{
					resultado = resultado + pi.Name + "=\"" + string.Empty + "\" | ";
				}
			}
			// Drops the trailing " | " after the last property.
			resultado = resultado.Substring(0, resultado.Length - 3);
			return resultado;
		}
		
		/// <summary>
		/// Metodo que genera un string con las propiedades de un objeto cualquiera.
		/// </summary>
		public virtual string ToString(object objeto)
		{
			string resultado = string.Empty;
			// Unlike ToString(), nulls print as "vacio", the trailing " | " stays, and a throwing
			// getter propagates.
			PropertyDescriptorCollection propiedades = TypeDescriptor.GetProperties(objeto, true);
			foreach (PropertyDescriptor pd in propiedades)
				if (pd.GetValue(objeto) != null)
					resultado = resultado + pd.Name + ": " + pd.GetValue(objeto).ToString()+" | ";
				else
					resultado = resultado + pd.Name + ": vacio | ";
			
			return resultado;
		}

        public virtual void StartNullDto()
        {
        }
    }
}

using System.Diagnostics;
using System.Reflection;
using System.ComponentModel;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase Abstracta que implementa una clase Dto Generica
    /// </summary>
    [DebuggerDisplay("")]
    public abstract class AbstractDto
    {
        /// <summary>
        /// Constructor por default
        /// </summary>
        public AbstractDto() { }

        /// <summary>
        /// Metodo para imprimir los atributos del Dto
        /// </summary>
        /// <returns>una cadena que contiene la representación de los atributos del Dto.</returns>
        public virtual string ToString()
        {
            // Only public instance properties are listed, so private fields and static members
            // never appear in the trace.
            PropertyInfo[] propiedades = this.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance);
            string Salida = this.GetType().FullName + ":";
            foreach (PropertyInfo prop in propiedades)
            {
                // A getter that throws, or an indexed property read without an index, is printed
                // with an empty value instead of ending the whole trace.
                try
                {
                    string valor = string.Empty;
                    if (prop.GetValue(this, null) != null)
                        valor = prop.GetValue(this, null).ToString();
                    Salida += prop.Name + "=\"" + valor + "\" | ";
                }
                catch
                {
                    Salida += prop.Name + "=\"" + string.Empty + "\" | ";
                }

            }
            // Drops the " | " left after the last property; for A="1" and B="" the result ends in
            // B="" rather than B="" | .
            Salida = Salida.Substring(0, Salida.Length - 3);
            return Salida;
        }

        /// <summary>
        /// Método para mostrar la traza del objeto recibido como parámetro
        /// </summary>
        /// <param name="objeto">objeto a imprimir sus atributos</param>
        /// <returns>imprime en cadena de caractéres los datos del objeto</returns>
        public virtual string ToString(object objeto)
        {
            string texto = string.Empty;
            // Passing true skips custom type descriptors, so only the object's own properties are
            // listed; the trailing " | " is kept and no exception is caught here.
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(objeto, true);
            foreach (PropertyDescriptor descriptor in properties)
            {
                if (descriptor.GetValue(objeto) != null)
                    texto += descriptor.Name + ": " + descriptor.GetValue(objeto).ToString() + " | ";
                else
                    texto += descriptor.Name + ": vacio | ";
            }
            return texto;
        }

        /// <summary>
        /// Does nothing here; subclasses override it to set their fields to null.
        /// </summary>
        public virtual void StartNullDto()
        {

        }
    }
}

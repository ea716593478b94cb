namespace BELDETOR.Dto.Placa
{
	/// <summary>
    /// Dto base para todas las tablas de placa, el Id no es obligatorio. T es el tipo de dato del Id
	/// </summary>
    public class Pca_BaseDto<T>
    {
        //T Id
        private T id;
        /// <summary>
        /// Holds default(T) until set: 0 for numeric types, null for reference types.
        /// </summary>
        public T Id
        {
            get { return id; }
            set { id = value; }
        }

        //Descripcion
        private string descripcion;
        public string Descripcion
        {
            get { return descripcion; }
            set { descripcion = value; }
        }
    }
}

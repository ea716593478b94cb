/*
 * Pairs an Id of any type T with a Descripcion string. T is unconstrained, so Id starts at
 * default(T): 0 for int, null for a reference type.
 */
namespace BELDETOR.Dto.Placa
{
    public class Pca_BaseDto<T>
    {
        #region Attributes
        #endregion

        #region Default constructor
        public Pca_BaseDto() { }
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public T Id { get; set; }

        public string Descripcion { get; set; }
        #endregion
    }
}

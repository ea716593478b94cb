/*
 * Declares an empty public class in the data-access namespace.
 */
namespace BELDETOR.Dao
{
    public class Class1
    {
    }
}

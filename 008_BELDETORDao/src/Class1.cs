/*
 * Declares an empty public class with no members in this namespace.
 */
namespace BELDETOR.Dao
{
   public class Class1
    {
    }
}

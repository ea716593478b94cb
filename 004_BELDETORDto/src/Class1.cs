/*
 * Declares an empty public class with no members in this namespace.
 */
namespace BELDETOR.Dto
{
    public class Class1
    {
    }
}

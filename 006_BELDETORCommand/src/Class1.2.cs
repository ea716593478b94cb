/*
 * Declares an empty class with no members.
 */
namespace BELDETOR.Command
{
    public class Class1
    {

    }
}

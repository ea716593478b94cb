using BELDETOR.Framework.Exceptions;
using Xunit;

namespace CSharp.Tests.Framework
{
    /// <summary>
    /// How a command's error list reaches the forms: validation messages alone go to the
    /// validation form; any other error makes the list fatal, and sorted, the most severe first.
    /// </summary>
    public class ExceptionsTests
    {
        [Fact]
        public void ValidationMessagesAloneAreNotFatal()
        {
            ExceptionList list = new ExceptionList();
            list.Add(new InvalidInputException("", "Falta la CURP"));

            Assert.False(ErrorHandler.HasFatalErrors(list));
            Assert.Equal("Falta la CURP", list.Exceptions[0].Message);
        }

        [Fact]
        public void OrderBySeverityPutsTheMostSevereFirst()
        {
            ExceptionList list = new ExceptionList();
            list.Add(new InvalidInputException("", "Falta la CURP"));
            list.Add(new GeneralSqlException("00", "Se produjo un error al accesar la base de datos", ExceptionSeverity.Critical));
            list.Add(new AbstractException("conexión perdida"));

            Assert.True(ErrorHandler.HasFatalErrors(list));
            list.OrderBySeverity();

            Assert.Equal(ExceptionSeverity.FatalException, list.Exceptions[0].Severity);
            Assert.IsType<GeneralSqlException>(list.Exceptions[1]);
            Assert.IsType<InvalidInputException>(list.Exceptions[2]);
        }
    }
}

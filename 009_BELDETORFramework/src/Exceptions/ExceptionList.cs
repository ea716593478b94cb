using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// The errors a command's Execute returns, in the order they were added until OrderBySeverity
	/// sorts them.
	/// </summary>
	[Serializable]
	public class ExceptionList : IEnumerable<AbstractException>
	{
		private List<AbstractException> exceptions = new List<AbstractException>();

		public void Add(AbstractException exception)
		{
			exceptions.Add(exception);
		}

		public int Count
		{
			get { return exceptions.Count; }
		}

		/// <summary>
		/// The list itself, so Exceptions(0) is the first (after OrderBySeverity, the most severe)
		/// error.
		/// </summary>
		public List<AbstractException> Exceptions
		{
			get { return exceptions; }
		}

		/// <summary>
		/// Most severe first: ExceptionSeverity runs from FatalException (0) down to Info and
		/// Debug. Errors of equal severity keep their order.
		/// </summary>
		public void OrderBySeverity()
		{
			exceptions = exceptions.OrderBy(e => (int)e.Severity).ToList();
		}

		public IEnumerator<AbstractException> GetEnumerator()
		{
			return exceptions.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return GetEnumerator();
		}
	}

	/// <summary>
	/// Decides where a list of errors goes: fatal errors to the error form, the rest (validation
	/// messages) to the validation form.
	/// </summary>
	public static class ErrorHandler
	{
		/// <summary>
		/// True when any error is more severe than a validation message (InvalidInputException);
		/// InvalidInputException, Info, Warning and Debug are not fatal.
		/// </summary>
		public static bool HasFatalErrors(ExceptionList exceptionList)
		{
			foreach (AbstractException exception in exceptionList)
			{
				if ((int)exception.Severity < (int)ExceptionSeverity.InvalidInputException)
					return true;
			}
			return false;
		}
	}
}

/*
 * AbstractException subclass for concurrency errors. Each constructor with arguments forwards to
 * the matching base constructor and then sets Severity to ExceptionSeverity.ConcurrencyException,
 * so that kind replaces whatever the base set.
 */
using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Concurrency Exception.
	/// </summary>
	[Serializable]
	public class ConcurrencyException : AbstractException
	{
		#region Constructors

		public ConcurrencyException() : base(){}

		public ConcurrencyException (SerializationInfo info, StreamingContext context) : base (info, context) {}
		
		public ConcurrencyException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.ConcurrencyException;
		}

		public ConcurrencyException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			// Description becomes the code and the description joined with no separator, so "E01"
			// and "Bad" give "E01Bad". This replaces the plain description the base set.
			this.Description = code + description;
			this.Severity = ExceptionSeverity.ConcurrencyException;
		}
		
		public ConcurrencyException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			// The severity argument is overwritten, so callers can't choose another kind through
			// this overload.
			this.Severity = ExceptionSeverity.ConcurrencyException;
		}

		public ConcurrencyException(string wa, string page, string field, string cause)
			: base(wa, page, field, cause)
		{
			this.Severity = ExceptionSeverity.ConcurrencyException;
		}

		public ConcurrencyException(string wa, string page, string field, string cause, string description)
			: base(wa, page, field, cause, description)
		{
			this.Severity = ExceptionSeverity.ConcurrencyException;
		}
		#endregion
	}
}

/*
 * Exception for data-integrity errors, built on FatalException rather than directly on
 * AbstractException. Each constructor with arguments forwards to the same overload of
 * FatalException and then sets Severity to ExceptionSeverity.DataIntegrityException.
 */
using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Data Integrity Exception
	/// </summary>
	[Serializable]
	public class DataIntegrityException : FatalException
	{
		#region Constructors

		public DataIntegrityException() : base() {}

		public DataIntegrityException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		
		public DataIntegrityException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.DataIntegrityException;
		}

		public DataIntegrityException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			// As in the sibling exceptions, Description ends up as the code followed directly by
			// the description, so "D7" plus "Orphan row" gives "D7Orphan row".
			this.Description = code + description;
			this.Severity = ExceptionSeverity.DataIntegrityException;
		}
		
		public DataIntegrityException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			// The passed severity reaches the base constructor but is overwritten here.
			this.Severity = ExceptionSeverity.DataIntegrityException;
		}

		public DataIntegrityException(string wa, string page, string field, string cause)
			: base(wa, page, field, cause)
		{
			this.Severity = ExceptionSeverity.DataIntegrityException;
		}

		public DataIntegrityException(string wa, string page, string field, string cause, string description)
			: base(wa, page, field, cause, description)
		{
			this.Severity = ExceptionSeverity.DataIntegrityException;
		}
		#endregion
	}
}

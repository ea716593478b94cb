/*
 * AbstractException subclass for duplicate-key errors. Its constructors mirror the base ones, and
 * each one with arguments ends by setting Severity to ExceptionSeverity.DuplicateKeyException, so
 * handlers can branch on Severity or ExceptionDegree.
 */
using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Duplicate Key Exception.
	/// </summary>
	[Serializable]
	public class DuplicateKeyException : AbstractException
	{
		#region Constructors

		public DuplicateKeyException() : base() {}


		public DuplicateKeyException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		
		public DuplicateKeyException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.DuplicateKeyException;
		}

		public DuplicateKeyException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			// The stored description is the code followed immediately by the given text, so "K2"
			// and "exists" give "K2exists".
			this.Description = code + description;
			this.Severity = ExceptionSeverity.DuplicateKeyException;
		}
		
		public DuplicateKeyException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			this.Severity = ExceptionSeverity.DuplicateKeyException;
		}

		public DuplicateKeyException(string wa, string page, string field, string cause)
			: base(wa, page, field, cause)
		{
			// The dotted code from the base constructor is kept; only the severity is replaced.
			this.Severity = ExceptionSeverity.DuplicateKeyException;
		}

		public DuplicateKeyException(string wa, string page, string field, string cause, string description)
			: base(wa, page, field, cause, description)
		{
			this.Severity = ExceptionSeverity.DuplicateKeyException;
		}
		#endregion
	}
}

/*
 * AbstractException subclass for security errors. Every constructor except the parameterless and
 * serialization ones forwards to the matching base constructor and then forces Severity to
 * ExceptionSeverity.CriticalSecurityException.
 */
using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{	
	/// <summary>
	/// Critical Security Exception
	/// </summary>
	[Serializable]
	public class CriticalSecurityException : AbstractException
	{
		#region Constructors

		public CriticalSecurityException() : base() {}


		public CriticalSecurityException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		
		public CriticalSecurityException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.CriticalSecurityException;
		}

		public CriticalSecurityException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			// The code is prefixed to the description with no separator, so "S1" and "Denied" give
			// "S1Denied". The base Message keeps the text without the prefix.
			this.Description = code + description;
			this.Severity = ExceptionSeverity.CriticalSecurityException;
		}
		
		public CriticalSecurityException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			// Whatever severity the caller passes is replaced by CriticalSecurityException on this
			// line.
			this.Severity = ExceptionSeverity.CriticalSecurityException;
		}

		public CriticalSecurityException(string wa, string page, string field, string cause)
			: base(wa, page, field, cause)
		{
			this.Severity = ExceptionSeverity.CriticalSecurityException;
		}

		public CriticalSecurityException(string wa, string page, string field, string cause, string description)
			: base(wa, page, field, cause, description)
		{
			this.Severity = ExceptionSeverity.CriticalSecurityException;
		}
		#endregion
	}
}

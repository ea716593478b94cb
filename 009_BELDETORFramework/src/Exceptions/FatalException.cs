using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Fatal Exception: an error that stops the operation (DataIntegrityException derives from it).
	/// </summary>
	[Serializable]
	public class FatalException : AbstractException
	{
		#region Constructors

		public FatalException() : base() {}

		public FatalException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		public FatalException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.FatalException;
		}

		/// <summary>
		/// Description becomes code and description joined with no separator, as in the sibling
		/// types.
		/// </summary>
		public FatalException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			this.Description = code + description;
			this.Severity = ExceptionSeverity.FatalException;
		}

		/// <summary>
		/// The severity argument is discarded, as in the sibling types.
		/// </summary>
		public FatalException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			this.Severity = ExceptionSeverity.FatalException;
		}

		public FatalException(string wa, string page, string field, string cause)
			: base(wa, page, field, cause)
		{
			this.Severity = ExceptionSeverity.FatalException;
		}

		public FatalException(string wa, string page, string field, string cause, string description)
			: base(wa, page, field, cause, description)
		{
			this.Severity = ExceptionSeverity.FatalException;
		}
		#endregion
	}
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Process Exception: a business-process error, identified by its code and, optionally, the
	/// arguments of its message.
	/// </summary>
	[Serializable]
	public class ProcessException : AbstractException
	{
		#region Constructors

		public ProcessException() : base() {}

		public ProcessException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		public ProcessException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.ProcessException;
		}

		/// <summary>
		/// Description becomes code and description joined with no separator, as in the sibling
		/// types.
		/// </summary>
		public ProcessException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			this.Description = code + description;
			this.Severity = ExceptionSeverity.ProcessException;
		}

		/// <summary>
		/// The arguments fill the message of the error named by code (AbstractCmd.AddProcessError).
		/// </summary>
		public ProcessException(string code, List<string> errorMessageArguments)
			: base(code, code)
		{
			this.ErrorMessageArguments = errorMessageArguments;
			this.Severity = ExceptionSeverity.ProcessException;
		}

		/// <summary>
		/// Unlike the sibling types the given severity is kept: the web-service commands sort
		/// their results by it (Transient/Alert for a processed record, Opportunistic/Warning for
		/// a failed one).
		/// </summary>
		public ProcessException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
		}
		#endregion
	}
}

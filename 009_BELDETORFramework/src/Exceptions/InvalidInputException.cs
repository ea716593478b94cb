using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Invalid Input Exception: a validation message (AbstractCmd.AddValidationError), not a fatal
	/// error.
	/// </summary>
	[Serializable]
	public class InvalidInputException : AbstractException
	{
		#region Constructors

		public InvalidInputException() : base() {}

		public InvalidInputException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		public InvalidInputException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.InvalidInputException;
		}

		/// <summary>
		/// Description becomes code and description joined with no separator; Message is the
		/// description alone.
		/// </summary>
		public InvalidInputException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			this.Description = code + description;
			this.Severity = ExceptionSeverity.InvalidInputException;
		}

		public InvalidInputException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			this.Severity = ExceptionSeverity.InvalidInputException;
		}
		#endregion
	}
}

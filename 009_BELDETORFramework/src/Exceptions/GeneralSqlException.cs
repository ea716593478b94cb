using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// General Sql Exception: a database failure reported by a DAO or a command.
	/// </summary>
	[Serializable]
	public class GeneralSqlException : AbstractException
	{
		#region Constructors

		public GeneralSqlException() : base() {}

		public GeneralSqlException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		public GeneralSqlException(string description): base(description)
		{
			this.description = description;
			this.Severity = ExceptionSeverity.GeneralSqlException;
		}

		public GeneralSqlException(string code, string description)
			: base(code, description)
		{
			this.code = code;
			this.Description = code + description;
			this.Severity = ExceptionSeverity.GeneralSqlException;
		}

		/// <summary>
		/// The severity argument is discarded, as in the sibling types.
		/// </summary>
		public GeneralSqlException(string code, string description, ExceptionSeverity severity)
			: base(code, description, severity)
		{
			this.Severity = ExceptionSeverity.GeneralSqlException;
		}
		#endregion
	}
}

/*
 * Base exception type that carries a code, a description, a severity and a list of message
 * arguments alongside the standard Exception data. The constructors fill these in different
 * combinations. Subclasses call the matching constructor and then overwrite Severity with their
 * own kind. For binary serialization, GetObjectData writes the four values and the serialization
 * constructor reads them back, so both must use the same keys. XmlSerializableException copies the
 * same values through the public properties.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Collections;



namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Abstract base class to application specific exceptions.
	/// </summary>
	public class AbstractException : Exception
	{
		/// <summary>
		/// Kinds a caller may give as the code of a FatalException (frmBuscaFolioPendiente); the
		/// value 0 matches the "0" the other callers pass.
		/// </summary>
		public enum AbstractExceptionSeverityType
		{
			BusinessLogicException = 0
		}

		#region Private Fields

		protected ExceptionSeverity severity;
		protected string code;
		protected string description;
		protected List<string> errorMessageArguments = new List<string>();

		#endregion

		#region Constructors

		public AbstractException() : base(){}


		/// <summary>
		/// Reads back the values that GetObjectData stored under "Code", "Description", "Severity"
		/// and "MessageArgs". Renaming a key on only one side makes GetString or GetValue fail
		/// during deserialization.
		/// </summary>
		public AbstractException (SerializationInfo info, StreamingContext context) : base (info, context)
		{
			code	= info.GetString("Code");
			description = info.GetString("Description");
			severity = (ExceptionSeverity)info.GetValue("Severity",typeof(ExceptionSeverity));
			errorMessageArguments = (List<string>)info.GetValue("MessageArgs",typeof(List<string>));
		}

		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);

			info.AddValue("Code",code);
			info.AddValue("Description",description);
			info.AddValue("MessageArgs",errorMessageArguments);
			info.AddValue("Severity",this.Severity);
		}

		/// <summary>
		/// Only Description is set here. The base Message stays the default Exception message, and
		/// Code stays null.
		/// </summary>
		public AbstractException(string description)
		{
			this.description = description;
		}

		public AbstractException(string message, Exception innerException) : base(message, innerException) { }

		public AbstractException(string code, string description)
			: base(description)
		{
			this.code = code;
			this.Description = description;
		}

		/// <summary>
		/// Code joins the three parts with dots, so "A", "P" and "F" give "A.P.F", and the cause
		/// becomes the description. This form and the next pass nothing to the base, so Message
		/// keeps its default.
		/// </summary>
		public AbstractException(string wa, string page, string field, string cause)
		{
			this.Code = wa + "." + page + "." + field;
			this.Description = cause;
		}

		public AbstractException(string wa, string page, string field, string cause, string description)
		{
			this.Code = wa + "." + page + "." + field + "." + cause;
			this.Description = description;
		}

		
		public AbstractException(string code, string description, ExceptionSeverity severity)
		{
			this.code = code;
			this.Description = description;
			this.Severity = severity;
		}
		#endregion

		#region Properties

		/// <summary>
		/// Gets or sets the severity
		/// </summary>
		[System.Xml.Serialization.XmlIgnore]
		public ExceptionSeverity Severity
		{
			get 
			{
				return this.severity;
			}
			set 
			{
				this.severity = value;
			}
		}

		/// <summary>
		/// Gets or sets the Message
		/// </summary>
		[System.Xml.Serialization.XmlIgnore]
		public string Description
		{
			get 
			{
				return this.description;
			}
			set 
			{
				this.description = value;
			}
		}

		/// <summary>
		/// Gets or sets the code
		/// </summary>
		[System.Xml.Serialization.XmlIgnore]
		public string Code
		{
			get 
			{
				return this.code;
			}
			set 
			{
				this.code = value;
			}
		}

		[System.Xml.Serialization.XmlIgnore]
		public short ExceptionDegree
		{
			// Gives the numeric value of the severity enum, converted to short.
			get { return Convert.ToInt16(this.Severity); }
		}

		#endregion

		public override string ToString()
		{
			// The timestamp is taken when ToString runs, not when the exception was created.
			return "Exception " + this.Description + " - "+ severity.ToString() +" ocurred  at " + DateTime.Now;
		}

		public List<string> ErrorMessageArguments
		{
			get { return errorMessageArguments; }
			set { errorMessageArguments = value; }
		}

		/// <summary>
		/// Returns the base exception's data dictionary.
		/// </summary>
		public override IDictionary Data
		{
			get
			{
				return base.Data;
			}
		}
	}
}

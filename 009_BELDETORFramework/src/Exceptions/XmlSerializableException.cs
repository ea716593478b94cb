/*
 * Flattens an AbstractException into public fields, which XmlSerializer writes as attributes plus
 * an array of argument strings, and rebuilds an exception from them. The type's full name is
 * stored so that GetAbstractException can recreate the same subclass. Message, inner exception and
 * stack trace are not carried.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Xml.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// This class represents a xml serializable exception and must be used only on services
	/// to pass exceptions across machines.
	/// </summary>
	[Serializable]
	[XmlRoot("XmlSerializableException")]
	public class XmlSerializableException
	{
		#region Fields

		[XmlAttribute("Severity")]
		public ExceptionSeverity severity;

		[XmlAttribute("Code")]
		public string code;

		[XmlAttribute("Description")]
		public string description;

		[XmlAttribute("Source")]
		public string source;

		[XmlAttribute("OriginalType")]
		public string type;
		
		[XmlArray("ErrorMessageArguments"),XmlArrayItem("ErrorMessageArgument",typeof(string))]
		public List<string> errorMessageArguments = new List<string>();
		#endregion

		#region Constructors
		
		public XmlSerializableException()
		{
		}

		public XmlSerializableException (AbstractException absExc)
		{
			this.code        = absExc.Code;
			this.description = absExc.Description;
			this.severity    = absExc.Severity;
			// The list is shared by reference, not copied, so later changes to either object's
			// list show in both.
			this.errorMessageArguments = absExc.ErrorMessageArguments;
			this.source      = absExc.Source;
			this.type        = absExc.GetType().FullName;
		}
		#endregion

		#region Public Methods

		/// <summary>
		/// Gets an AbstractException out of this XmlSerializableException
		/// </summary>
		/// <returns>AbstractException</returns>
		public AbstractException GetAbstractException()
		{
			// Type.GetType receives a full name without an assembly, so it resolves only types in
			// the currently executing assembly or the core library. CreateInstance then needs a
			// public parameterless constructor.
			AbstractException absExc = (AbstractException)Type.GetType(this.type).Assembly.CreateInstance(this.type);

			absExc.Code         = this.code;
			absExc.Severity     = this.severity;
			absExc.ErrorMessageArguments = this.errorMessageArguments;
			absExc.Source        = this.source;
			absExc.Description  = this.description;
			
			return absExc;
		}
		#endregion
	}
}

/*
 * Plain AbstractException subclass whose constructors only pass a message and an inner exception
 * to the base. Code therefore stays null and Severity keeps its default value.
 */
using System;
using System.Runtime.Serialization;


namespace BELDETOR.Framework.Exceptions
{
	/// <summary>
	/// Fatal Error Exception.
	/// </summary>
	[Serializable]
	public class FatalErrorException : AbstractException
	{
		#region Constructors

		public FatalErrorException() : base() {}


		public FatalErrorException (SerializationInfo info, StreamingContext context) : base (info, context) {}

		
		public FatalErrorException(string message, Exception innerException) : base(message, innerException) {}

		public FatalErrorException(string message): base(message){}
		#endregion
	}
    
}

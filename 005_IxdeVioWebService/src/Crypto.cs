/*
 * Declares a string-to-string delegate plus enums for encrypt/decrypt direction, which messages
 * get encrypted, and SOAP envelope parts.
 */
namespace IxdeVio.Web.Service
{
	internal delegate string CryptoSoapDelegate(string text);

	#region Enumerations

	public enum EncryptionType
	{
		Encrypt = 0,
		Decrypt = 1
	}
	internal enum EncryptMode
	{
		None,
        Request,
        Response,
        Message
	}

	internal enum Target
	{
		Envelope = 0,
		Header = 1,
		Body = 2
	}
	#endregion
}

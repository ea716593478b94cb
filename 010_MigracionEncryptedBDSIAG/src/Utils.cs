/*
 * Holds four public string constants on a static class, two naming keys and two holding passwords,
 * with no methods or state.
 */
using System;
using System.Web;
using System.Data.SqlTypes;
using System.Security.Cryptography;

using System.Data.SqlClient;
using System.Net.Mail;

using System.Runtime.Serialization.Json;

namespace MigracionEncryptedBDSIAG
{
	public static class Utils
	{
		public const String gsNombreLlaveSimetrica = "BDSIAG_SKEY";
		public const String gsNombreLlaveAsimetrica = "BDSIAG_ASKEY";

		/// <summary>
		/// Because these are const, callers get the value at compile time, so changing one requires
		/// rebuilding every project that reads it.
		/// </summary>
		public const String gsPasswordEncriptacion = "<ENCRYPTION_PASSWORD>";
		public const String gsNewPasswordBDSIAG = "<DATABASE_PASSWORD>";
	}

}

using System;
using System.Runtime.InteropServices;
using Neurotec.Interop;
using Neurotec;

namespace Neurotec.Installer
{
	/// <summary> Service status. </summary>
	public enum NServiceStatus
	{
		/// <summary> Service is stopped.</summary>
		ServiceStopped = 1,
		/// <summary> Service is starting.</summary>
		ServiceStartPending = 2,
		/// <summary> Service is stopping.</summary>
		ServiceStopPending = 3,
		/// <summary> Service is running.</summary>
		ServiceRunning = 4,
		/// <summary> Service is continuing.</summary>
		ServiceContinuePending = 5,
		/// <summary> Service is pausing.</summary>
		ServicePausePending = 6,		
		/// <summary> Service is paused.</summary>
		ServicePaused = 7,		
	};
	
	/// <summary> .NET wrapper for NInstaller functionality.</summary>
	public class NInstaller
	{
		/// <summary>
		/// Bare library name resolved by the platform loader. If the library is missing, the first
		/// call to any method below fails with DllNotFoundException, not the loading of the class.
		/// </summary>
		const string DllName = "NInstaller";
		/// <summary>
		/// Each import returns a native result code. Every caller passes it to NResult.Check before
		/// reading any out value.
		/// </summary>
		[DllImport(DllName, EntryPoint = "NRegisterServiceN")]
		private static extern int NRegisterServiceN(HNString hName, HNString hPath, HNString hDescription);
		
		[DllImport(DllName, EntryPoint = "NUnregisterServiceN")]
		private static extern int NUnregisterServiceN(HNString hName);

		/// <summary>
		/// The out bool uses default marshaling, a 4-byte Win32 BOOL where any non-zero value reads
		/// as true.
		/// </summary>
		[DllImport(DllName, EntryPoint = "NServiceExistsN")]
		private static extern int NServiceExistsN(HNString hName, out bool value);

		[DllImport(DllName, EntryPoint = "NStartServiceN")]
		private static extern int NStartServiceN(HNString hName, HNString hBinPath);

		[DllImport(DllName, EntryPoint = "NStopServiceN")]
		private static extern int NStopServiceN(HNString hName);
		
		/// <summary>
		/// The status comes back as the enum's underlying int. A code outside 1 to 7 still lands in
		/// NServiceStatus unchecked, and no member has the value 0.
		/// </summary>
		[DllImport(DllName, EntryPoint = "NGetServiceStatusN")]
		private static extern int NGetServiceStatusN(HNString hName, out NServiceStatus status);

		[DllImport(DllName, EntryPoint = "NGenerateIdN")]
		private static extern int NGenerateIdN(HNString hIdGenPath, HNString hSerialNumber, out HNString hId);

		[DllImport(DllName, EntryPoint = "NActivateOnlineN")]
		private static extern int NActivateOnlineN(HNString hId, out HNString hLicense);

		[DllImport(DllName, EntryPoint = "NGenerateDeactivationIdN")]
		private static extern int NGenerateDeactivationIdN(HNString hIdGenPath, HNString hProductName, out HNString hDeactivationId);

		[DllImport(DllName, EntryPoint = "NGenerateDeactivationIdForLicenseN")]
		private static extern int NGenerateDeactivationIdForLicenseN(HNString hIdGenPath, HNString hLicense, out HNString hDeactivationId);

		/// <summary> Starts specified service.</summary>
		/// <param name="name"> Service name.</param>
		/// <param name="binPath"> Path to service executable.</param>
		public static void StartService(string name, string binPath)
		{
			// Both wrappers must stay alive until the native call returns, hence the nesting. They
			// are disposed in reverse order once it does.
			using (NStringWrapper wName = new NStringWrapper(name))
			{
				using (NStringWrapper wBinPath = new NStringWrapper(binPath))
				{
					NResult.Check(NStartServiceN(wName, wBinPath));
				}
			}
		}

		/// <summary> Stops specified service.</summary>
		/// <param name="name"> Service name.</param>
		public static void StopService(string name)
		{
			using (NStringWrapper wName = new NStringWrapper(name))
			{
				NResult.Check(NStopServiceN(wName));
			}
		}

		/// <summary> Registers service.</summary>
		/// <param name="name">Service name.</param>
		/// <param name="binPath"> Path to service executable.</param>
		/// <param name="description">Service description.</param>
		public static void RegisterService(string name, string binPath, string description)
		{
			using (NStringWrapper wName = new NStringWrapper(name))
			{
				using (NStringWrapper wBinPath = new NStringWrapper(binPath))
				{
					using (NStringWrapper wDescription = new NStringWrapper(description))
					{
						NResult.Check(NRegisterServiceN(wName, wBinPath, wDescription));
					}
				}
			}
		}

		/// <summary> Unregisters service.</summary>
		/// <param name="name">Service name.</param>
		public static void UnregisterService(string name)
		{
			using (NStringWrapper wName = new NStringWrapper(name))
			{
				NResult.Check(NUnregisterServiceN(wName));
			}
		}

		/// <summary> Checks if specified service exists.</summary>
		/// <param name="name"> Service name.</param>
		/// <returns> True, if service exists, false otherwise.</returns>
		public static bool ServiceExists(string name)
		{
			// Declared outside the using so the result can still be returned after the name
			// wrapper is disposed.
			bool value;
			using (NStringWrapper wName = new NStringWrapper(name))
			{
				NResult.Check(NServiceExistsN(wName, out value));
			}
			return value;
		}
		
		/// <summary> Gets service status.</summary>
		/// <param name="name"> Service name.</param>
		/// <returns> Service status.</returns>
		public static NServiceStatus GetServiceStatus(string name)
		{
			using (NStringWrapper wName = new NStringWrapper(name))
			{
				// The value is returned from inside the using block, and the wrapper is still
				// disposed on the way out.
				NServiceStatus value;
				NResult.Check(NGetServiceStatusN(wName, out value));
				return value;
			}
		}
		
		/// <summary> Generates id for system locking.</summary>
		/// <param name="serialNumber"> Serial number of license to activate.</param>
		/// <returns> Id, used for online activation.</returns>
		[Obsolete("Use NLicensing.GenerateId instead.")]
		public static string GenerateId(string serialNumber)
		{
			return GenerateId(null, serialNumber);
		}

		/// <summary> Generates id for system locking.</summary>
		/// <param name="idGenPath"> Path to directory with platform dependent generiki_id_gen_f* executables.</param>
		/// <param name="serialNumber"> Serial number of license to activate.</param>
		/// <returns> Id, used for online activation.</returns>
		[Obsolete("Use NLicensing.GenerateId instead.")]
		public static string GenerateId(string idGenPath, string serialNumber)
		{
			using (NStringWrapper wIdGenPath = new NStringWrapper(idGenPath))
			{
				using (NStringWrapper wSerialNumber = new NStringWrapper(serialNumber))
				{
					HNString hId;
					NResult.Check(NGenerateIdN(wIdGenPath, wSerialNumber, out hId));
					// The out handle belongs to this method. The managed string is produced before
					// the using block disposes the handle, and the handle is never read after
					// that.
					using (hId)
					{
						return hId.ToString();
					}
				}
			}
		}

		/// <summary> Activates license id online.</summary>
		/// <param name="id">id id to activate, returned by GenerateId.</param>
		/// <returns>Activated license if id is successfully activated.</returns>
		[Obsolete("Use NLicensing.ActivateOnline instead.")]
		public static string ActivateOnline(string id)
		{
			using (NStringWrapper wId = new NStringWrapper(id))
			{
				HNString hLicense;
				NResult.Check(NActivateOnlineN(wId, out hLicense));
				// The same ownership as in GenerateId applies: the license handle is disposed only
				// after its text is taken.
				using (hLicense)
				{
					return hLicense.ToString();
				}
			}
		}

		/// <summary> Generates deactivation id for SDK which allows to reset activation number.</summary>
		/// <param name="idGenPath"> Path to directory with platform dependent generiki_id_gen_f* executables.</param>
		/// <param name="productName">Product name.</param>
		/// <returns>Deactivation ID.</returns>
		[Obsolete("Use NLicensing.GenerateDeactivationId instead.")]
		public static string GenerateDeactivationId(string idGenPath, string productName)
		{
			using (NStringWrapper wIdGenPath = new NStringWrapper(idGenPath))
			{
				using (NStringWrapper wProductName = new NStringWrapper(productName))
				{
					HNString hDeactivationId;
					NResult.Check(NGenerateDeactivationIdN(wIdGenPath, wProductName, out hDeactivationId));
					// The deactivation handle is owned here and disposed after its text is read.
					using (hDeactivationId)
					{
						return hDeactivationId.ToString();
					}
				}
			}
		}

		/// <summary> Generate deactivation id which allows to reset activation number of license.</summary>
		/// <param name="productName">Product name.</param>
		/// <returns>Deactivation ID.</returns>
		[Obsolete("Use NLicensing.GenerateDeactivationId instead.")]
		public static string GenerateDeactivationId(string productName)
		{
			return GenerateDeactivationId(null, productName);
		}

		/// <summary> Generate deactivation id which allows to reset activation number of license.</summary>
		/// <param name="idGenPath"> Path to directory with platform dependent generiki_id_gen_f* executables.</param>
		/// <param name="license">Activation license.</param>
		/// <returns>Deactivation ID.</returns>
		[Obsolete("Use NLicensing.GenerateDeactivationIdForLicense instead.")]
		public static string GenerateDeactivationIdForLicense(string idGenPath, string license)
		{
			using (NStringWrapper wIdGenPath = new NStringWrapper(idGenPath))
			{
				using (NStringWrapper wLicense = new NStringWrapper(license))
				{
					HNString hDeactivationId;
					NResult.Check(NGenerateDeactivationIdForLicenseN(wIdGenPath, wLicense, out hDeactivationId));
					// The deactivation handle is owned here and disposed after its text is read.
					using (hDeactivationId)
					{
						return hDeactivationId.ToString();
					}
				}
			}
		}

		/// <summary> Generate deactivation id which allows to reset activation number of license.</summary>
		/// <param name="license">Activation license.</param>
		/// <returns>Deactivation ID.</returns>
		[Obsolete("Use NLicensing.GenerateDeactivationIdForLicense instead.")]
		public static string GenerateDeactivationIdForLicense(string license)
		{
			return GenerateDeactivationIdForLicense(null, license);
		}
	}
}

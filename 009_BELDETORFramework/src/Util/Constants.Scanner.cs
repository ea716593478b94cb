using Neurotec.DeviceManager;

namespace BELDETOR.Framework.Util
{
    public static partial class Constants
    {
        /// <summary>
        /// The fingerprint scanner manager, shared by the fingerprint windows (Huella,
        /// HuellaPersonal), which create and dispose it.
        /// </summary>
        public static FPScannerMan ScannerMan;
    }
}

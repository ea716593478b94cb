// Stand-in for the fingerprint SDK's licence manager (Neurotec.Licensing). There is no licence server
// here: every request for components is refused, so the fingerprint jobs stop at the licence step.
namespace Neurotec.Licensing
{
    public static class NLicense
    {
        /// <summary>Asks the licence server at address:port for the components; always refused.</summary>
        public static bool ObtainComponents(string address, string port, string components)
        {
            return false;
        }

        public static void ReleaseComponents(string components)
        {
        }
    }
}

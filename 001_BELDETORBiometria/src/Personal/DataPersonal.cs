using Neurotec.Biometrics;

namespace BELDETOR.Biometria.Personal
{
    /// <summary>
    /// The extractor, matcher and stored staff prints that HuellaPersonal works with.
    /// HuellaPersonal.activate creates them once the licences are obtained.
    /// </summary>
    public static class DataPersonal
    {
        public static NFExtractor NFExtractor;
        public static NMatcher NMatcher;
        public static Database Database;

        /// <summary>
        /// The settings hold no extractor or matcher parameters, so the SDK's own defaults stand and
        /// these four have nothing to apply or keep.
        /// </summary>
        public static void UpdateNfe()
        {
        }

        public static void UpdateNfeSettings()
        {
        }

        public static void UpdateNM()
        {
        }

        public static void UpdateNMSettings()
        {
        }
    }
}

using Neurotec.Biometrics;

namespace BELDETOR.Biometria.Inscripcion
{
    /// <summary>
    /// The extractor, matcher and stored prints that Huella works with. Huella.activate creates them
    /// once the licences are obtained.
    /// </summary>
    public static class Data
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

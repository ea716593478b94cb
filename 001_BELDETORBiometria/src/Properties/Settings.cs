using System.Configuration;
using Neurotec.Biometrics.Gui;

namespace BELDETOR.Biometria.Properties
{
    /// <summary>
    /// Settings of the fingerprint capture (user scope, saved with Save): what the views show, how many
    /// samples an enrolment takes, and how a print is searched in the stored templates.
    /// </summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        /// <summary>nfView2 draws the minutiae of the template.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("True")]
        public bool FPShowMinutiae
        {
            get { return (bool)this["FPShowMinutiae"]; }
            set { this["FPShowMinutiae"] = value; }
        }

        /// <summary>Which image nfView2 shows: the captured one or the extraction result.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("Result")]
        public ShownImage FPShownImage
        {
            get { return (ShownImage)this["FPShownImage"]; }
            set { this["FPShownImage"] = value; }
        }

        /// <summary>An enrolment generalizes FPGeneralizationTemplates samples into one template.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("False")]
        public bool FPUseGeneralization
        {
            get { return (bool)this["FPUseGeneralization"]; }
            set { this["FPUseGeneralization"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("3")]
        public int FPGeneralizationTemplates
        {
            get { return (int)this["FPGeneralizationTemplates"]; }
            set { this["FPGeneralizationTemplates"] = value; }
        }

        /// <summary>An enrolment first looks for the print among the stored ones.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("True")]
        public bool SearchForDuplicates
        {
            get { return (bool)this["SearchForDuplicates"]; }
            set { this["SearchForDuplicates"] = value; }
        }

        /// <summary>A search compares only the FPGPercent of the stored prints most like the probe.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("False")]
        public bool FPUseG
        {
            get { return (bool)this["FPUseG"]; }
            set { this["FPUseG"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("10")]
        public int FPGPercent
        {
            get { return (int)this["FPGPercent"]; }
            set { this["FPGPercent"] = value; }
        }

        /// <summary>An identification looks for the best match in the whole database, not the first.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("True")]
        public bool MatchAllDatabase
        {
            get { return (bool)this["MatchAllDatabase"]; }
            set { this["MatchAllDatabase"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("False")]
        public bool ShowAllMatchingResults
        {
            get { return (bool)this["ShowAllMatchingResults"]; }
            set { this["ShowAllMatchingResults"] = value; }
        }

        /// <summary>The ';'-separated scanner modules to load; empty loads them all.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string SelectedFPScanners
        {
            get { return (string)this["SelectedFPScanners"]; }
            set { this["SelectedFPScanners"] = value; }
        }

        /// <summary>The last mode (Huella.ProgramMode) the capture was activated in.</summary>
        [UserScopedSetting]
        [DefaultSettingValue("1")]
        public uint ProgramMode
        {
            get { return (uint)this["ProgramMode"]; }
            set { this["ProgramMode"] = value; }
        }
    }
}

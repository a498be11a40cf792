// The add-in's settings: the Business File folder (elrozo.exe, LOG_EMAIL) and whether the mail is
// archived as it is (true) or as a PDF of its text with its attachments (false).
using System.Configuration;

namespace IntegrazioneBusinessFile.Properties
{
    internal sealed class Settings : ApplicationSettingsBase
    {
        public static Settings Default { get; } = (Settings)Synchronized(new Settings());

        [UserScopedSetting]
        [DefaultSettingValue("")]
        public string PathDllIntegrazione
        {
            get { return (string)this["PathDllIntegrazione"]; }
            set { this["PathDllIntegrazione"] = value; }
        }

        [UserScopedSetting]
        [DefaultSettingValue("False")]
        public bool ArchiviaEmail
        {
            get { return (bool)this["ArchiviaEmail"]; }
            set { this["ArchiviaEmail"] = value; }
        }
    }
}

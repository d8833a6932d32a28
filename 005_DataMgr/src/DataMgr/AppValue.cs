using System;

namespace DataMgr
{
    /// <summary>
    /// Value for app
    /// </summary>
    public class AppValue
    {
        // Name of app edition
        public static string EditionName = AppEdition.StandardEdition;

        // Version of data
        public static string DataVersion = "3.30";

        // ID for update check
        public static Guid UpdateCheckId = new Guid("{00000000-0000-0000-0000-000000000000}");
    }

    /// <summary>
    /// Class to define the name of App edition
    /// </summary>
    public class AppEdition
    {
        /// <summary>
        /// These strings are the values that EditionName holds.
        /// </summary>
        public const string LightEdition = "Light Edition";
        public const string StandardEdition = "Standard Edition";
        public const string ProfessionalEdition = "Professional Edition";
    }
}

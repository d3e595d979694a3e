// Visual Basic's My.Settings in C#: user-scoped settings that Save() keeps for the next start.
using System.Configuration;

namespace ProLoad.My
{
    /// <summary>
    /// Each property stores its value in the base class under a key equal to its own name. Until
    /// the user has saved a value, the text in DefaultSettingValue is converted to the property's
    /// type, so a first start reads false, an empty string or 0.
    /// </summary>
    internal sealed class MySettings : ApplicationSettingsBase
    {
        /// <summary>
        /// Synchronized marks this one instance so access to its values is locked, then returns it
        /// typed as the base class, which is why the cast is needed.
        /// </summary>
        internal static MySettings Default { get; } = (MySettings)Synchronized(new MySettings());

        /// <summary>
        /// UserScopedSetting makes Save write the value for the current user, so it is read back on
        /// the next start.
        /// </summary>
        [UserScopedSetting, DefaultSettingValue("False")]
        public bool dscpresence
        {
            get { return (bool)this["dscpresence"]; }
            set { this["dscpresence"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("False")]
        public bool download
        {
            get { return (bool)this["download"]; }
            set { this["download"] = value; }
        }

        /// <summary>
        /// An empty default means a first start reads "" here, never null.
        /// </summary>
        [UserScopedSetting, DefaultSettingValue("")]
        public string video
        {
            get { return (string)this["video"]; }
            set { this["video"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("")]
        public string url
        {
            get { return (string)this["url"]; }
            set { this["url"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("")]
        public string fileName
        {
            get { return (string)this["fileName"]; }
            set { this["fileName"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("")]
        public string statNewVer
        {
            get { return (string)this["statNewVer"]; }
            set { this["statNewVer"] = value; }
        }

        /// <summary>
        /// The text "0" becomes the int 0 until a value is saved.
        /// </summary>
        [UserScopedSetting, DefaultSettingValue("0")]
        public int convertsize
        {
            get { return (int)this["convertsize"]; }
            set { this["convertsize"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("0")]
        public int downlaodsize
        {
            get { return (int)this["downlaodsize"]; }
            set { this["downlaodsize"] = value; }
        }

        [UserScopedSetting, DefaultSettingValue("0")]
        public int finsize
        {
            get { return (int)this["finsize"]; }
            set { this["finsize"] = value; }
        }
    }

    /// <summary>
    /// Settings returns the same Default instance, so a value set through either name is seen
    /// through the other, and one Save keeps it.
    /// </summary>
    internal static class MySettingsProperty
    {
        internal static MySettings Settings
        {
            get { return MySettings.Default; }
        }
    }
}

// Visual Basic's My.Resources in C#: reads Resources.resx, embedded as ProLoad.My.Resources.resources.
using System.Drawing;
using System.Resources;

namespace ProLoad.My.Resources
{
    internal static class Resources
    {
        /// <summary>
        /// The manager looks up each key in the embedded table on every call, using the current UI
        /// culture.
        /// </summary>
        private static readonly ResourceManager resourceMan = new ResourceManager("ProLoad.My.Resources", typeof(Resources).Assembly);

        internal static string changelog
        {
            // GetString returns null when the key is missing.
            get { return resourceMan.GetString("changelog"); }
        }

        internal static Bitmap icons8_Todo_List_30px
        {
            // GetObject returns null for a missing key, and casting null to Bitmap stays null, so
            // a renamed image shows up as null rather than as an error.
            get { return (Bitmap)resourceMan.GetObject("icons8_Todo_List_30px"); }
        }

        internal static Bitmap icons8_Delete_96px
        {
            get { return (Bitmap)resourceMan.GetObject("icons8_Delete_96px"); }
        }

        internal static Bitmap icons8_Update_30px
        {
            get { return (Bitmap)resourceMan.GetObject("icons8_Update_30px"); }
        }

        internal static Bitmap icons8_Download_30px
        {
            get { return (Bitmap)resourceMan.GetObject("icons8_Download_30px"); }
        }

        internal static Bitmap fytagb
        {
            get { return (Bitmap)resourceMan.GetObject("fytagb"); }
        }
    }
}

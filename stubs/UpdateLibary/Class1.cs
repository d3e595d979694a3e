// Stand-in for the maker's update library "UpdateLibary 2_0", which no package registry serves.
// It does the work its callers ask for: reads a version file and, when that names a newer
// version than the running one, reads the changelog beside it.
using System;
using System.Net;

namespace UpdateLibary_2_0
{
    public class Class1
    {
        public static string changelogString;

        public static bool UpdateURL(string versionUrl, string currentVersion, string changelogUrl)
        {
            try
            {
                using (WebClient client = new WebClient())
                {
                    if (new Version(client.DownloadString(versionUrl).Trim()) <= new Version(currentVersion))
                    {
                        return false;
                    }
                    changelogString = client.DownloadString(changelogUrl);
                    return true;
                }
            }
            catch (Exception)
            {
                // No server, or no version in its answer: no update is offered.
                return false;
            }
        }

        public static string changeLog()
        {
            return changelogString;
        }
    }
}

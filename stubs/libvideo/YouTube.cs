// Stand-in for libvideo (namespace VideoLibrary) and the video site behind it, neither of which
// can be had here. Videos are read from the folder that the environment variable
// VIDEOLIBRARY_FOLDER names, from files called "<title> [<id>].mp4"; the id is the link's v= value
// or the last part of a youtu.be/<id> link.
using System;
using System.IO;
using System.Text.RegularExpressions;

namespace VideoLibrary
{
    public class Video
    {
        private readonly string file;

        internal Video(string file, string title)
        {
            this.file = file;
            Title = title;
        }

        public string Title { get; }

        public byte[] GetBytes()
        {
            return File.ReadAllBytes(file);
        }
    }

    public class YouTubeVideo : Video
    {
        internal YouTubeVideo(string file, string title) : base(file, title)
        {
        }
    }

    public class YouTube
    {
        public static YouTube Default { get; } = new YouTube();

        public YouTubeVideo GetVideo(string videoUri)
        {
            Match link = Regex.Match(videoUri, @"[?&]v=([^&#]+)|youtu\.be/([^/?&#]+)$");
            if (!link.Success)
            {
                throw new ArgumentException("No video id in the link: " + videoUri);
            }
            string suffix = " [" + (link.Groups[1].Success ? link.Groups[1].Value : link.Groups[2].Value) + "].mp4";
            string folder = Environment.GetEnvironmentVariable("VIDEOLIBRARY_FOLDER");
            if (string.IsNullOrEmpty(folder))
            {
                throw new InvalidOperationException("VIDEOLIBRARY_FOLDER is not set.");
            }
            foreach (string file in Directory.GetFiles(folder, "*.mp4"))
            {
                string name = Path.GetFileName(file);
                if (name.EndsWith(suffix, StringComparison.Ordinal))
                {
                    return new YouTubeVideo(file, name.Substring(0, name.Length - suffix.Length));
                }
            }
            throw new FileNotFoundException("Video not found: " + videoUri);
        }
    }
}

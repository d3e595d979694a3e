/*
 * The timer runs on the test thread and fires only while messages are pumped: by Pump, by Until,
 * or by a modal loop of the window under test. Any action that opens a dialog therefore has to be
 * followed by pumping. Until, Download and Pump let the windows run while a test waits. Videos
 * builds sample mp4 files with ffmpeg in a scratch folder for this process, sets the library's
 * environment variable to it, and reads bit rates with ffprobe. Parallel runs are turned off
 * because tests share the settings, the default form instances and the scratch folder.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ProLoad.Tests
{
    // Pumps the window messages of the test's thread and answers the dialogs that the windows open,
    // on this thread or on their own: a message box is noted and closed, a file dialog gets FileToOpen,
    // an input box gets TextToEnter.
    internal sealed class Ui : IDisposable
    {
        /// <summary>
        /// Binding flags for the private instance fields of the platform's dialog classes.
        /// </summary>
        private const BindingFlags Hidden = BindingFlags.NonPublic | BindingFlags.Instance;
        private readonly System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 };
        /// <summary>
        /// Forms already handled, so a dialog still open at the next tick is not answered twice.
        /// </summary>
        private readonly HashSet<Form> answered = new HashSet<Form>();

        public readonly List<string> Messages = new List<string>();

        public string FileToOpen;

        public string TextToEnter;

        public Ui()
        {
            timer.Tick += Answer;
            timer.Start();
        }

        private void Answer(object sender, EventArgs e)
        {
            // Copied to an array because answering and closing can change OpenForms during the
            // loop.
            Form[] open = Application.OpenForms.Cast<Form>().ToArray();
            // Drops forms that have closed, so the set stays small and only open dialogs count as
            // answered.
            answered.IntersectWith(open);
            foreach (Form form in open)
            {
                // Add returns false for a form seen at an earlier tick.
                if (!answered.Add(form))
                {
                    continue;
                }
                Type type = form.GetType();
                // Matched by type name and private field names, which must match the platform's
                // Windows Forms implementation. Otherwise GetField returns null and the next call
                // throws.
                if (type.Name == "MessageBoxForm")
                {
                    Messages.Add((string)type.GetField("msgbox_text", Hidden).GetValue(form));
                    // BeginInvoke closes the box after this tick returns, not inside the timer
                    // handler.
                    form.BeginInvoke(new Action(form.Close));
                }
                else if (type.Name == "DialogForm")
                {
                    // The dialog form's owner field holds the FileDialog. Its name box gets
                    // FileToOpen and its open/save button is pressed, as a user would do.
                    object dialog = type.GetField("owner", Hidden).GetValue(form);
                    ((ComboBox)typeof(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog)).Text = FileToOpen;
                    ((Button)typeof(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog)).PerformClick();
                }
                else if (type == typeof(Form) && form.AcceptButton != null)
                {
                    // A plain Form with an accept button is taken as the input box. Single throws
                    // unless it holds exactly one text box.
                    form.Controls.OfType<TextBox>().Single().Text = TextToEnter;
                    form.AcceptButton.PerformClick();
                }
            }
        }

        /// <summary>
        /// Checks the condition before any pumping and returns true as soon as it holds. It returns
        /// false once the time, 60 seconds by default, has passed, and pumps about 20 ms between
        /// checks.
        /// </summary>
        public bool Until(Func<bool> condition, int seconds = 60)
        {
            DateTime end = DateTime.Now.AddSeconds(seconds);
            while (!condition())
            {
                if (DateTime.Now > end)
                {
                    return false;
                }
                Pump(20);
            }
            return true;
        }

        // Starts a download with the window's own button and waits for the status that ends it.
        public string Download(TextBox link, TextBox path, Button start, Label status, string url, string file)
        {
            // The three status texts that end a download; any other text means it is still
            // running.
            string[] ends = { "Status: Download complete!", "Status: Download failed!", "Status: ERROR with ffmpeg.exe!" };
            link.Text = url;
            path.Text = file;
            // Mono disables the window while a message box is open.
            Until(() => start.CanSelect);
            start.PerformClick();
            // The result of Until is not checked. After a timeout, the current status is returned,
            // and the caller's assertion fails on it.
            Until(() => ends.Contains(status.Text));
            return status.Text;
        }

        public void Pump(int milliseconds)
        {
            // The do-while pumps at least once, even for 0 ms. DoEvents handles queued messages,
            // timer ticks included, and Sleep keeps the loop from spinning.
            DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
            do
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
            while (DateTime.Now < end);
        }

        public void Dispose()
        {
            // Stops the timer, so this Ui no longer answers dialogs once a later Ui takes over.
            timer.Dispose();
        }
    }

    // Sample videos, made with ffmpeg, in the folder that the libvideo stand-in reads.
    internal static class Videos
    {
        /// <summary>
        /// The v= value abc123 matches "Test Song [abc123].mp4", made below.
        /// </summary>
        public static readonly string Short = "https://www.youtube.com/watch?v=abc123";
        public static readonly string Long = "https://youtu.be/long1";
        /// <summary>
        /// The id stops at "&amp;", so "&amp;t=3" is left out and def456 is the id.
        /// </summary>
        public static readonly string Second = "https://www.youtube.com/watch?v=def456&t=3";
        /// <summary>
        /// No file carries this id, so the look-up fails.
        /// </summary>
        public static readonly string Unknown = "https://www.youtube.com/watch?v=nothere";
        // Found, but ffmpeg can't read it.
        public static readonly string Broken = "https://youtu.be/bad1";
        // Found, but gone when its bytes are read.
        public static readonly string Gone = "https://youtu.be/gone1";
        public static readonly string LongTitle = "A title of a sample video that is longer than forty characters";

        /// <summary>
        /// The process id in the name keeps separate runs apart. CreateDirectory returns the folder
        /// even if it already exists.
        /// </summary>
        public static readonly string Scratch = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "proload-tests-" + Process.GetCurrentProcess().Id)).FullName;

        /// <summary>
        /// Runs once, before Videos is first used. The files exist before the variable that points
        /// to them is set.
        /// </summary>
        static Videos()
        {
            string folder = Directory.CreateDirectory(Path.Combine(Scratch, "videos")).FullName;
            Make(Path.Combine(folder, "Test Song [abc123].mp4"));
            Make(Path.Combine(folder, LongTitle + " [long1].mp4"));
            Make(Path.Combine(folder, "Second Song [def456].mp4"));
            // Has the right name but holds plain text, so it is found but can't be decoded.
            File.WriteAllText(Path.Combine(folder, "Broken Song [bad1].mp4"), "not a video");
            // A symbolic link to a path that does not exist. Directory.GetFiles still lists it,
            // but reading its bytes fails.
            Run("ln", "-s \"" + Path.Combine(folder, "nothing") + "\" \"" + Path.Combine(folder, "Gone Song [gone1].mp4") + "\"");
            Environment.SetEnvironmentVariable("VIDEOLIBRARY_FOLDER", folder);
        }

        private static void Make(string file)
        {
            // A one-second sine tone in AAC. -y overwrites an existing file and -v error keeps the
            // output quiet.
            Run("ffmpeg", "-v error -y -f lavfi -i sine=duration=1 -c:a aac \"" + file + "\"");
        }

        public static string Run(string program, string arguments)
        {
            // Only standard output is redirected. It is read to the end before WaitForExit, so a
            // full pipe can't block the child.
            ProcessStartInfo start = new ProcessStartInfo(program, arguments) { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process process = Process.Start(start))
            {
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                return output.Trim();
            }
        }

        public static string BitRate(string mp3)
        {
            // csv=p=0 prints only the value, such as 320000. Run trims it, and the result stays
            // empty for a file ffprobe can't read.
            return Run("ffprobe", "-v error -show_entries stream=bit_rate -of csv=p=0 \"" + mp3 + "\"");
        }
    }
}

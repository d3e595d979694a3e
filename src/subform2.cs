/*
 * Checks for the program's helper files and offers downloads and an update check from a borderless
 * window. The load handler and the Download button each start a worker thread, so the checks and
 * web calls do not block the form. Worker threads write progress into the shared statusText field,
 * and Timer1 copies that field into Label2 on each tick. setLabelText also pushes text to the
 * label straight away through BeginInvoke. Dragging the top panel moves the window, using the
 * offset stored on mouse down.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Net;
using System.Threading;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using ProLoad.My;
using UpdateLibary_2_0;

namespace ProLoad
{
    [DesignerGenerated()]
    public partial class subform2 : Form
    {
        public subform2()
        {
            // The Load handler is attached before InitializeComponent. The property setters called
            // there hook up the Click, Tick and mouse handlers, so every event is wired once the
            // constructor returns.
            Load += subform2_Load;
            InitializeComponent();
        }

        private Panel _Panel1;

        private Label _Label1;

        private Label _Label2;

        private Button _Button5;

        private System.Windows.Forms.Timer _Timer1;

        private Button _Button3;

        private Panel _Panel2;

        private Label _Labelversion;

        private Button _Button6;

        private Button _Button1;

        private PictureBox _PictureBox1;

        private Button _Button2;

        /// <summary>
        /// Holds the negated point where the button went down inside Panel2, for example (-10,-5)
        /// for a press at (10,5).
        /// </summary>
        private Point mouseOffset;

        /// <summary>
        /// Written by worker threads and read by Timer1_Tick on the UI thread. This way the checker
        /// thread never touches Label2 directly.
        /// </summary>
        private string statusText;

        private void Me_MouseDown(object sender, MouseEventArgs e)
        {
            mouseOffset = new(0 - e.X, 0 - e.Y);
        }

        /// <summary>
        /// With the offset (-10,-5) and the cursor at screen point (300,200), the form moves to
        /// (290,195). The grabbed pixel stays under the cursor because Panel2 sits at the form's
        /// origin and the form has no border.
        /// </summary>
        private void Me_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                var mousePos = Control.MousePosition;
                mousePos.Offset(mouseOffset.X, mouseOffset.Y);
                Location = mousePos;
            }
        }

        private void subform2_Load(object sender, EventArgs e)
        {
            // The timer starts before the thread so each statusText change made during the check
            // reaches Label2.
            Timer1.Start();
            Thread thread = new(checkFiles_onLoad);
            thread.Start();
        }

        // Check App data on Form load
        public void checkFiles_onLoad()
        {
            // Counts how many of the five expected files exist beside the executable. It ends
            // between 0 and 5.
            int filesFound = 0;
            statusText = "Status: Checking all files...";
            Thread.Sleep(1000);
            try
            {
                if (File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\UpdateLibary 2_0.dll"))
                {
                    filesFound = checked(filesFound + 1);
                    statusText = "Status: UpdateLibary found.";
                    // These pauses run only when a file is found, so each message stays up long
                    // enough for a timer tick to show it.
                    Thread.Sleep(800);
                }

                if (File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\Newtonsoft.Json.dll"))
                {

                    filesFound = checked(filesFound + 1);
                    statusText = "Status: Newtonsoft found.";
                    Thread.Sleep(800);
                }

                if (File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\libvideo.dll"))
                {

                    filesFound = checked(filesFound + 1);
                    statusText = "Status: libvideo found.";
                    Thread.Sleep(800);
                }

                if (File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\ffmpeg.exe"))
                {

                    filesFound = checked(filesFound + 1);
                    statusText = "Status: ffmpeg found.";
                    Thread.Sleep(800);
                }

                if (File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\DiscordRPC.dll"))
                {

                    filesFound = checked(filesFound + 1);
                    statusText = "Status: DiscordRPC found.";
                    Thread.Sleep(800);
                }

                statusText = "Status: " + Conversions.ToString(filesFound) + " of 5 Files available. Perfect!";
                // The summary text is set before this call. If 3 files are found, Label2 reads "3
                // of 5" and a warning box follows, because 3 is less than 5.
                warnMissingFiles(filesFound, 5);
            }
            catch (Exception ex)
            {
                // Any exception, such as a denied file access, replaces the status text. The error
                // state is cleared again straight after.
                ProjectData.SetProjectError(ex);
                statusText = "Status: There is a fucking ERROR - Start again as Admin";
                ProjectData.ClearProjectError();
            }
        }

        private void warnMissingFiles(int numberfound, int numbertotal)
        {
            if (numberfound < numbertotal)
            {
                _ = Interaction.MsgBox("Missing File(s)!", MsgBoxStyle.Exclamation);
            }
        }

        /// <summary>
        /// Storing the text first keeps the next timer tick from overwriting the label with older
        /// text. BeginInvoke queues the label update on the UI thread without waiting, because
        /// callers run on a worker thread.
        /// </summary>
        public void setLabelText(string stringValue)
        {
            statusText = stringValue;
            BeginInvoke((Action)delegate
            {
                Label2.Text = stringValue;
            });
        }

        // Check UpdateLibary version on Github
        private void DownloadNewVersions()
        {
            // This sets the protocol for the whole process before any web request in the method.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            // Download Libvideo and FFmpeg if missing
            if (Operators.CompareString(Button5.Text, "Download FFmpeg", false) == 0)
            {
                downloadffmpeg();
                Button5.Text = "Download";
            }
            else
            {
                try
                {
                    setLabelText("Status: Search for libvideo.dll ...");
                    using WebClient wc = new();
                    string path = Path.GetDirectoryName(Application.ExecutablePath);
                    Thread.Sleep(1000);
                    setLabelText("Status: Delete old libvideo.dll ...");
                    Thread.Sleep(1000);
                    Console.WriteLine(path);
                    Thread.Sleep(1000);
                    setLabelText("Status: Download new libvideo.dll ...");
                    // The file is downloaded under a temporary name first. If the download throws,
                    // control jumps to the catch before the delete, and the existing libvideo.dll
                    // stays in place.
                    wc.DownloadFile("https://github.com/exampledev/ProLoader/raw/master/ProLoader/libvideo.dll", path + @"\libvideo.dll.new");
                    File.Delete(path + @"\libvideo.dll");
                    File.Move(path + @"\libvideo.dll.new", path + @"\libvideo.dll");
                    Thread.Sleep(2000);
                    setLabelText("Status: Download new DiscordRPC.dll failed");
                    Thread.Sleep(2000);
                    setLabelText("Status: Done.");
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical);
                    ProjectData.ClearProjectError();
                }

                string currentVersion = Conversions.ToString(MyProject.Application.Info.Version.Major) + "." + Conversions.ToString(MyProject.Application.Info.Version.Minor);
                new Class1();
                // The version check runs even when the libvideo download failed, because the try
                // block above ends before it. The branch is taken only when the returned object
                // compares equal to True.
                if (Operators.ConditionalCompareObjectEqual(Class1.UpdateURL("https://raw.githubusercontent.com/exampledev/ProLoader/master/version.txt", currentVersion, My.Resources.Resources.changelog), true, false))
                {
                    setLabelText("Status: New Version aviable!");
                    Interaction.MsgBox((Class1.changeLog()).ToString(), MsgBoxStyle.Information, "Whats new in the next version");

                    if (MessageBox.Show("Update aviable! Do you want to Download?", "Updater", MessageBoxButtons.YesNo) == DialogResult.Yes)
                    {
                        using WebClient client = new WebClient();
                        // The version file's text is used unchanged as the archive name. For
                        // example, "2.4" downloads ".../archive/2.4.zip" and saves it as 2.4.zip
                        // beside the executable.
                        string theVersion = client.DownloadString("https://raw.githubusercontent.com/exampledev/ProLoader/master/version.txt");
                        client.DownloadFile("https://github.com/exampledev/ProLoader/archive/" + theVersion + ".zip", Path.GetDirectoryName(Application.ExecutablePath) + @"\" + theVersion + ".zip");
                        Interaction.MsgBox("File was saved as " + Path.GetDirectoryName(Application.ExecutablePath) + @"\" + theVersion + ".zip");
                    }
                }
                else
                {
                    setLabelText("Status: You already have the latest version");
                }
            }
        }

        private void Button5_Click(object sender, EventArgs e)
        {
            // The work runs on a new thread so the sleeps and downloads leave the window
            // responsive.
            My.MySettingsProperty.Settings.statNewVer = "Status:";
            Thread thread = new(() =>
         {
             DownloadNewVersions();
         });
            thread.Start();
        }

        private void Timer1_Tick(object sender, EventArgs e)
        {
            Label2.Text = statusText;
        }

        /// <summary>
        /// Nothing is downloaded when ffmpeg.exe already exists beside the executable. A failure
        /// writes the same missing-file status to this form's label and to subform3's label.
        /// </summary>
        void downloadffmpeg()
        {

            // Download ffmpeg
            if (!File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\ffmpeg.exe"))
            {
                var webClient = new WebClient();
                try
                {
                    string address = "https://onedrive.live.com/download.aspx?cid=YOUR_CID&authKey=YOUR_AUTH_KEY&resid=YOUR_RESOURCE_ID&ithint=%2Eexe";        // filelink

                    webClient.DownloadFile(address, Path.GetDirectoryName(Application.ExecutablePath) + @"\ffmpeg.exe");
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    My.MyProject.Forms.subform3.Labelstat.Text = "Status: Missing FFmpeg.exe - Please Install it";
                    Label2.Text = "Status: Missing FFmpeg.exe - Please Install it";
                    ProjectData.ClearProjectError();
                }
            }
        }

        void downloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            // Byte counts are shown in megabytes, so 5,242,880 bytes shows as 5. The total has no
            // unit appended.
            string received = Conversions.ToString(e.BytesReceived / 1024d / 1024d) + " MB / " + Conversions.ToString(e.TotalBytesToReceive / 1024d / 1024d);
            string percent = Conversions.ToString(e.ProgressPercentage) + "%";
            Label2.Text = "Status: Downloading... " + received + " - " + percent;
        }

        private void Button3_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void Button2_Click(object sender, EventArgs e)
        {
            // This opens the process's current directory, which can differ from the executable's
            // folder that the checks and downloads use.
            Process.Start(My.MyProject.Computer.FileSystem.CurrentDirectory);
        }
    }
}

/*
 * Downloads a YouTube video by link, saves it to the desktop, converts it to audio with an ffmpeg
 * child process and moves the result to a chosen path. Typing a link looks up the video at once,
 * shows a shortened title and enables or disables Download. Download starts a worker thread
 * running downloadFile. List reads a text file of links and runs DownloadList for each link in
 * turn on the UI thread. Both paths share the MySettings counters downlaodsize, convertsize and
 * finsize and the download flag, and they report through Labelstat via SetLabelText, which moves
 * calls onto the UI thread.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Net;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using ProLoad.My;
using VideoLibrary;

namespace ProLoad
{
    /// <summary>
    /// A borderless dark form: TextBox1 takes the video link, and TextBox2 is read-only, so the
    /// target path is filled only through the "..." button.
    /// </summary>
    [DesignerGenerated()]
    public class subform3 : Form
    {
        /// <summary>
        /// InitializeComponent assigns the control properties, and the setters of those properties
        /// below attach the Click and TextChanged handlers, so creating the controls also wires
        /// them.
        /// </summary>
        public subform3()
        {
            InitializeComponent();
        }

        // Form remplaçant Form.Dispose spécifique à l'opération
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Requise par le Concepteur Windows Form
        private System.ComponentModel.IContainer components;

        // REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
        // Elle peut être modifiée en utilisant le Concepteur Windows Form.  
        // Ne la modifiez pas en utilisant l'éditeur de code.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            TextBox2 = new TextBox();
            TextBox1 = new TextBox();
            Button1 = new Button();
            GroupBox1 = new GroupBox();
            Labelvid88 = new Label();
            Labelstat = new Label();
            Label1 = new Label();
            Button2 = new Button();
            SaveFileDialog1 = new SaveFileDialog();
            BackgroundWorker1 = new BackgroundWorker();
            Button3 = new Button();
            OpenFileDialog1 = new OpenFileDialog();
            Button4 = new Button();
            SaveFileDialog2 = new SaveFileDialog();
            ListBox1 = new ListBox();
            Label2 = new Label();
            GroupBox1.SuspendLayout();
            SuspendLayout();
            // 
            // TextBox2
            // 
            TextBox2.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            TextBox2.BackColor = Color.FromArgb(60, 60, 60);
            TextBox2.BorderStyle = BorderStyle.FixedSingle;
            TextBox2.Font = new Font("Microsoft Sans Serif", 12f);
            TextBox2.ForeColor = SystemColors.ControlLight;
            TextBox2.Location = new Point(32, 130);
            TextBox2.Margin = new Padding(2);
            TextBox2.Name = "TextBox2";
            TextBox2.ReadOnly = true;
            TextBox2.Size = new Size(366, 26);
            TextBox2.TabIndex = 11;
            // 
            // TextBox1
            // 
            TextBox1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            TextBox1.BackColor = Color.FromArgb(60, 60, 60);
            TextBox1.BorderStyle = BorderStyle.FixedSingle;
            TextBox1.Font = new Font("Microsoft Sans Serif", 12f);
            TextBox1.ForeColor = SystemColors.ControlLight;
            TextBox1.Location = new Point(32, 60);
            TextBox1.Margin = new Padding(2);
            TextBox1.Name = "TextBox1";
            TextBox1.Size = new Size(366, 26);
            TextBox1.TabIndex = 9;
            // 
            // Button1
            // 
            Button1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            Button1.BackColor = Color.FromArgb(50, 50, 50);
            Button1.FlatAppearance.BorderSize = 0;
            Button1.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button1.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button1.FlatStyle = FlatStyle.Flat;
            Button1.Font = new Font("Arial", 12f);
            Button1.ForeColor = SystemColors.ControlLight;
            Button1.Location = new Point(147, 283);
            Button1.Margin = new Padding(2);
            Button1.Name = "Button1";
            Button1.Size = new Size(152, 41);
            Button1.TabIndex = 10;
            Button1.Text = "Download";
            Button1.UseVisualStyleBackColor = false;
            // 
            // GroupBox1
            // 
            GroupBox1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            GroupBox1.Controls.Add(Labelvid88);
            GroupBox1.Controls.Add(Labelstat);
            GroupBox1.ForeColor = SystemColors.ButtonFace;
            GroupBox1.Location = new Point(15, 171);
            GroupBox1.Margin = new Padding(2);
            GroupBox1.Name = "GroupBox1";
            GroupBox1.Padding = new Padding(2);
            GroupBox1.Size = new Size(435, 90);
            GroupBox1.TabIndex = 14;
            GroupBox1.TabStop = false;
            GroupBox1.Text = "Status";
            // 
            // Labelvid88
            // 
            Labelvid88.AutoSize = true;
            Labelvid88.Font = new Font("Microsoft Sans Serif", 10.2f);
            Labelvid88.ForeColor = SystemColors.ControlLight;
            Labelvid88.Location = new Point(4, 52);
            Labelvid88.Margin = new Padding(2, 0, 2, 0);
            Labelvid88.MaximumSize = new Size(412, 16);
            Labelvid88.Name = "Labelvid88";
            Labelvid88.Size = new Size(48, 16);
            Labelvid88.TabIndex = 8;
            Labelvid88.Text = "Video:";
            // 
            // Labelstat
            // 
            Labelstat.AutoSize = true;
            Labelstat.Font = new Font("Microsoft Sans Serif", 10.2f);
            Labelstat.ForeColor = SystemColors.ControlLight;
            Labelstat.Location = new Point(4, 24);
            Labelstat.Margin = new Padding(2, 0, 2, 0);
            Labelstat.Name = "Labelstat";
            Labelstat.Size = new Size(52, 17);
            Labelstat.TabIndex = 7;
            Labelstat.Text = "Status:";
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Font = new Font("Microsoft Sans Serif", 12f);
            Label1.ForeColor = SystemColors.ControlLight;
            Label1.Location = new Point(28, 106);
            Label1.Margin = new Padding(2, 0, 2, 0);
            Label1.Name = "Label1";
            Label1.Size = new Size(46, 20);
            Label1.TabIndex = 12;
            Label1.Text = "Path:";
            // 
            // Button2
            // 
            Button2.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            Button2.BackColor = Color.FromArgb(50, 50, 50);
            Button2.FlatAppearance.BorderSize = 0;
            Button2.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button2.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button2.FlatStyle = FlatStyle.Flat;
            Button2.Font = new Font("Arial", 10.2f);
            Button2.ForeColor = SystemColors.ControlLight;
            Button2.Location = new Point(402, 131);
            Button2.Margin = new Padding(2);
            Button2.Name = "Button2";
            Button2.Size = new Size(43, 24);
            Button2.TabIndex = 13;
            Button2.Text = "...";
            Button2.UseVisualStyleBackColor = false;
            // 
            // Button3
            // 
            Button3.Anchor = AnchorStyles.Right;
            Button3.BackColor = Color.FromArgb(50, 50, 50);
            Button3.FlatAppearance.BorderSize = 0;
            Button3.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button3.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button3.FlatStyle = FlatStyle.Flat;
            Button3.Font = new Font("Arial", 10.2f);
            Button3.ForeColor = SystemColors.ControlLight;
            Button3.Location = new Point(402, 61);
            Button3.Margin = new Padding(2);
            Button3.Name = "Button3";
            Button3.Size = new Size(43, 24);
            Button3.TabIndex = 15;
            Button3.Text = "List";
            Button3.UseVisualStyleBackColor = false;
            // 
            // OpenFileDialog1
            // 
            OpenFileDialog1.FileName = "OpenFileDialog1";
            // 
            // Button4
            // 
            Button4.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            Button4.BackColor = Color.FromArgb(50, 50, 50);
            Button4.FlatAppearance.BorderSize = 0;
            Button4.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button4.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button4.FlatStyle = FlatStyle.Flat;
            Button4.Font = new Font("Microsoft Sans Serif", 12f);
            Button4.ForeColor = SystemColors.ControlLight;
            Button4.Location = new Point(147, 339);
            Button4.Margin = new Padding(2);
            Button4.Name = "Button4";
            Button4.Size = new Size(152, 32);
            Button4.TabIndex = 17;
            Button4.Text = "File";
            Button4.UseVisualStyleBackColor = false;
            Button4.Visible = false;
            // 
            // ListBox1
            // 
            ListBox1.Anchor = AnchorStyles.Right;
            ListBox1.BackColor = Color.FromArgb(20, 20, 20);
            ListBox1.BorderStyle = BorderStyle.None;
            ListBox1.ForeColor = SystemColors.Window;
            ListBox1.FormattingEnabled = true;
            ListBox1.Location = new Point(484, 371);
            ListBox1.Margin = new Padding(2);
            ListBox1.Name = "ListBox1";
            ListBox1.Size = new Size(86, 26);
            ListBox1.TabIndex = 18;
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.Font = new Font("Microsoft Sans Serif", 12f);
            Label2.ForeColor = SystemColors.ControlLight;
            Label2.ImeMode = ImeMode.NoControl;
            Label2.Location = new Point(28, 36);
            Label2.Margin = new Padding(2, 0, 2, 0);
            Label2.Name = "Label2";
            Label2.Size = new Size(167, 20);
            Label2.TabIndex = 19;
            Label2.Text = "Link to Youtube-Video";
            // 
            // subform3
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.FromArgb(20, 20, 20);
            ClientSize = new Size(475, 397);
            Controls.Add(Label2);
            Controls.Add(ListBox1);
            Controls.Add(Button4);
            Controls.Add(Button3);
            Controls.Add(TextBox2);
            Controls.Add(TextBox1);
            Controls.Add(Button1);
            Controls.Add(GroupBox1);
            Controls.Add(Label1);
            Controls.Add(Button2);
            ForeColor = SystemColors.ControlLight;
            FormBorderStyle = FormBorderStyle.None;
            Margin = new Padding(2);
            Name = "subform3";
            Text = "subform3";
            GroupBox1.ResumeLayout(false);
            GroupBox1.PerformLayout();
            ResumeLayout(false);
            PerformLayout();
        }

        internal virtual TextBox TextBox2 { get; set; }

        private TextBox _TextBox1;

        /// <summary>
        /// The setter detaches TextChanged from the previous box before storing and subscribing the
        /// new one, so replacing the control never leaves the handler on both. Synchronized makes
        /// the swap take the instance lock.
        /// </summary>
        internal virtual TextBox TextBox1
        {
            get { return _TextBox1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_TextBox1 != null)
                {
                    _TextBox1.TextChanged -= TextBox1_TextChanged_1;
                }
                _TextBox1 = value;
                if (_TextBox1 != null)
                {
                    _TextBox1.TextChanged += TextBox1_TextChanged_1;
                }
            }
        }

        private Button _Button1;

        /// <summary>
        /// Uses the same swap pattern for Click; the assignment in InitializeComponent is what
        /// connects Button1_Click_1.
        /// </summary>
        internal virtual Button Button1
        {
            get { return _Button1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_Button1 != null)
                {
                    _Button1.Click -= Button1_Click_1;
                }
                _Button1 = value;
                if (_Button1 != null)
                {
                    _Button1.Click += Button1_Click_1;
                }
            }
        }

        internal virtual GroupBox GroupBox1 { get; set; }

        internal virtual Label Labelvid88 { get; set; }

        internal virtual Label Labelstat { get; set; }

        internal virtual Label Label1 { get; set; }

        private Button _Button2;

        internal virtual Button Button2
        {
            get { return _Button2; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_Button2 != null)
                {
                    _Button2.Click -= Button2_Click;
                }
                _Button2 = value;
                if (_Button2 != null)
                {
                    _Button2.Click += Button2_Click;
                }
            }
        }

        internal virtual SaveFileDialog SaveFileDialog1 { get; set; }

        internal virtual BackgroundWorker BackgroundWorker1 { get; set; }

        private Button _Button3;

        internal virtual Button Button3
        {
            get { return _Button3; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_Button3 != null)
                {
                    _Button3.Click -= Button3_Click;
                }
                _Button3 = value;
                if (_Button3 != null)
                {
                    _Button3.Click += Button3_Click;
                }
            }
        }

        internal virtual OpenFileDialog OpenFileDialog1 { get; set; }

        private Button _Button4;

        internal virtual Button Button4
        {
            get { return _Button4; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_Button4 != null)
                {
                    _Button4.Click -= Button4_Click;
                }
                _Button4 = value;
                if (_Button4 != null)
                {
                    _Button4.Click += Button4_Click;
                }
            }
        }

        internal virtual SaveFileDialog SaveFileDialog2 { get; set; }

        internal virtual ListBox ListBox1 { get; set; }

        internal virtual Label Label2 { get; set; }

        private void Button5_Click(object sender, EventArgs e)
        {
        }


        /// <summary>
        /// Checks that both boxes have text, then runs downloadFile on its own thread so the
        /// download and conversion stay off the UI thread.
        /// </summary>
        private void Button1_Click_1(object sender, EventArgs e)
        {
            // StrCmp with binary comparison only matches an exactly empty box, so a link made only
            // of spaces passes this check.
            if (StringType.StrCmp(TextBox1.Text, "", false) == 0)
            {
                Labelstat.Text = "Status: Please enter a URL!";
            }
            else if (StringType.StrCmp(TextBox2.Text, "", false) == 0)
            {
                Labelstat.Text = "Status: Please enter a Path!";
            }
            else
            {
                Labelstat.Text = "Status: Start download...";

                // 1. Start the worker thread:
                string URL = TextBox1.Text, PathTo = TextBox2.Text;
                // The link and path were copied into locals, so the lambda captures their values
                // at click time instead of reading the text boxes from the worker thread.
                var newThread = new Thread(() => downloadFile(URL, PathTo));
                // Set before Start so the flag is already true once the thread exists;
                // downloadFile sets it again when it begins.
                MySettingsProperty.Settings.download = true;
                newThread.Start();
                // worker thread will exit, when the download is finished!
            }

            // Then save the File Path
            MySettingsProperty.Settings.url = TextBox2.Text;
            // Persists the settings, including url, which was just assigned from the path box;
            // that assignment runs on every click, even after a failed check.
            MySettingsProperty.Settings.Save();
        }

        public delegate void SetLabelTextInvoker(Label label, string Text);

        /// <summary>
        /// When called off the UI thread, Invoke re-enters this same method on the control's
        /// thread, where InvokeRequired is false and the text is set directly. From the UI thread,
        /// as in DownloadList, it sets the text at once.
        /// </summary>
        public void SetLabelText(Label Label, string Text)
        {
            if (Label.InvokeRequired)
            {
                Label.Invoke(new SetLabelTextInvoker(SetLabelText), new object[] { Label, Text });
            }
            else
            {
                Label.Text = Text;
            }
        }

        /// <summary>
        /// Fetches the video and writes its bytes to Path. It reports errors with a message box and
        /// returns normally, so callers detect failure afterwards by checking whether the file
        /// exists.
        /// </summary>
        private void SaveVideo(string Link, string Path)
        {
            try
            {
                var video = VideoLibrary.YouTube.Default.GetVideo(Link);
                // GetBytes holds the whole video in memory before WriteAllBytes writes it out in
                // one call.
                System.IO.File.WriteAllBytes(Path, video.GetBytes());
            }
            catch (Exception ex)
            {
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical);
            }
        }

        /// <summary>
        /// Lets the user pick the target with an mp3 filter. SaveFileDialog1.FileName was
        /// pre-filled from the shortened title by TextBox1_TextChanged_1.
        /// </summary>
        private void Button2_Click(object sender, EventArgs e)
        {
            SaveFileDialog1.Filter = "Audio|*.mp3";
            if (SaveFileDialog1.ShowDialog() == DialogResult.OK)
            {
                // The next line overwrites this value, so on OK the box ends up holding the chosen
                // file name.
                TextBox2.Text = MySettingsProperty.Settings.fileName;
                TextBox2.Text = SaveFileDialog1.FileName;
            }
        }

        /// <summary>
        /// Runs on every edit of the link box. A partial or invalid link makes GetVideo throw,
        /// which lands in the catch and disables Download; a valid one shows the title and enables
        /// it.
        /// </summary>
        private void TextBox1_TextChanged_1(object sender, EventArgs e)
        {
            // Selects TLS 1.2 for the whole process before the lookup request is made.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            try
            {
                var video = VideoLibrary.YouTube.Default.GetVideo(TextBox1.Text);
                Labelvid88.Text = "Video: " + video.Title.Substring(0, checked((int)Math.Round(video.Title.Length / 2.0d))) + " ~ ";
                // The loop counts the title's characters, which equals Title.Length, and writes
                // each running count to the console.
                int titleLength = 0;
                foreach (char character in video.Title)
                {
                    titleLength += 1;
                    Console.WriteLine(titleLength);
                }

                string shownTitle = video.Title;
                // Titles over 30 characters are cut to half their length. For 40 characters,
                // Math.Round(20.0) keeps 20. For 45, Math.Round(22.5) uses banker's rounding,
                // giving 22.
                if (titleLength > 30)
                {
                    shownTitle = video.Title.Substring(0, checked((int)Math.Round(titleLength / 2.0d)));
                }
                // Stores the full, uncut title in settings; Button2_Click reads it back.
                MySettingsProperty.Settings.fileName = video.Title;

                Labelvid88.Text = "Video: " + shownTitle + " ...";
                // Splitting "Video: Some title ..." on ':' makes EndName[1] " Some title ...",
                // with a leading space, which becomes the default save name. If the title itself
                // contains a colon, only the text before that colon is used.
                string[] EndName = Strings.Split(Labelvid88.Text, ":", -1, CompareMethod.Binary);
                SaveFileDialog1.FileName = EndName[1];
                Button1.Enabled = true;
            }
            catch (Exception)
            {
                // Any failure, including a network error, is shown as not found and blocks
                // Download until a lookup succeeds.
                Labelvid88.Text = "Video: Not found";
                Button1.Enabled = false;
            }
        }


        /// <summary>
        /// Runs on the worker thread. It saves the video to a desktop temp file, converts it with
        /// ffmpeg, moves the result to PathTo, and keeps the settings counters up to date, so every
        /// label update goes through SetLabelText.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        private void downloadFile(string URL, string PathTo)
        {
            // Next(999, 9999) yields 999 to 9998. For example, "4821" names the temp file
            // Desktop\File-4821.mp4.
            string rand = Conversions.ToString(new Random().Next(999, 9999));
            MySettingsProperty.Settings.download = true;
            // Count +1 for downloadsize var
            MySettings settings = MySettingsProperty.Settings;
            // downlaodsize counts downloads in progress; it is decremented right after SaveVideo
            // returns, whether or not the save worked.
            settings.downlaodsize = checked(settings.downlaodsize + 1);

            VideoLibrary.YouTube.Default.GetVideo(URL);
            SetLabelText(Labelstat, "Status: Downloading... ");
            // SaveVideo does not throw, so a failed fetch shows up only as the missing file
            // checked below.
            SaveVideo(URL, MyProject.Computer.FileSystem.SpecialDirectories.Desktop + @"\File-" + rand + ".mp4");
            // download progress is done - Status -1 for downloadsize
            settings = MySettingsProperty.Settings;
            settings.downlaodsize = checked(settings.downlaodsize - 1);
            using Process proc = new Process();
            // Download Progess is finish!
            string relFile, endFile; // For Youtube Download
            // This rebuilds the same path SaveVideo wrote; with rand "4821", endFile becomes
            // Desktop\File-4821.mp3.
            relFile = MyProject.Computer.FileSystem.SpecialDirectories.Desktop + @"\File-" + rand + ".mp4";
            endFile = relFile;
            // Change the file extension to mp3
            endFile = endFile.Replace(".mp4", ".mp3"); // Change this for a different Soundformat
            // Returns before convertsize is touched, so only downlaodsize and the download flag
            // have changed on this path.
            if (!File.Exists(relFile))
            {
                SetLabelText(Labelstat, "Status: Download failed!");
                MySettingsProperty.Settings.download = false;
                return;
            }
            try
            {
                // Add 1 Counter for ffmpeg
                settings = MySettingsProperty.Settings;
                settings.convertsize = checked(settings.convertsize + 1);
                SetLabelText(Labelstat, "Status: Convert ...");
                // .exe for ffmpeg
                proc.StartInfo.FileName = Path.GetFileName(Application.ExecutablePath + @"\ffmpeg.exe");
                // Check if path selected ends on mp3
                if (PathTo.EndsWith(".mp3"))
                {
                    // Path.GetFileName keeps only the part after the last backslash, so the
                    // process is started by the bare name ffmpeg.exe. This branch re-encodes to
                    // MP3 at 324k with libmp3lame into endFile.
                    proc.StartInfo.Arguments = string.Format("-i \"{0}\" -f mp3 -ab 324k -acodec libmp3lame \"{1}\" ", relFile, endFile);
                }
                else
                {
                    // Shows the message box and then still runs ffmpeg, copying the audio stream
                    // without video into relFile plus ".m4a", for example File-4821.mp4.m4a.
                    Interaction.MsgBox("This function is currently disabled!", MsgBoxStyle.Critical);
                    endFile = relFile + ".m4a";
                    proc.StartInfo.Arguments = string.Format("-i \"{0}\" -vn -acodec copy \"{1}\" ", relFile, endFile);
                }
                // Start convert
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                // Start throws if ffmpeg.exe cannot be found; that exception reaches the outer
                // catch, which reports an ffmpeg error.
                proc.Start();
                SetLabelText(Labelstat, "Status: Convert to path...");
                // Polls without sleeping until the output file exists or ffmpeg has exited. A
                // failed move or delete while ffmpeg is still running is swallowed and retried.
                // Once ffmpeg has exited, the filter no longer matches and the exception goes to
                // the outer catch.
                while (true)
                {
                    try
                    {
                        // Convert progess is finish!
                        if (MyProject.Computer.FileSystem.FileExists(endFile) || proc.HasExited)
                        {
                            // Overwrite is true, so an existing file at PathTo is replaced.
                            MyProject.Computer.FileSystem.MoveFile(endFile, PathTo, true);
                            // Delete the prev .mp4 -> Youtube Video
                            File.Delete(relFile);
                            break;
                        }
                    }
                    catch (Exception) when (!proc.HasExited)
                    {
                        // This is for Timeout Issues
                    }
                }
                // All done
                SetLabelText(Labelstat, "Status: Download complete!");
                // Reached only after the loop breaks, so download and convertsize are released,
                // and finsize counted, only on the success path.
                MySettingsProperty.Settings.download = false;
                // convert stats -1
                settings = MySettingsProperty.Settings;
                settings.convertsize = checked(settings.convertsize - 1);
                // finished downloads +1
                settings = MySettingsProperty.Settings;
                settings.finsize = checked(settings.finsize + 1);
            }
            catch (Exception coex)
            {
                // Undoes the convertsize increment and clears the download flag. finsize is not
                // incremented here.
                SetLabelText(Labelstat, "Status: ERROR with ffmpeg.exe!");
                MySettingsProperty.Settings.download = false;
                settings = MySettingsProperty.Settings;
                settings.convertsize = checked(settings.convertsize - 1);
                Interaction.MsgBox(coex.Message, MsgBoxStyle.Critical);
            }
        }

        /// <summary>
        /// Reads a text file with one link per line into ListBox1, then converts each entry into a
        /// List-&lt;rand&gt; folder. Entries are handled one after another on the UI thread, and
        /// the click returns only when all are done.
        /// </summary>
        private void Button3_Click(object sender, EventArgs e)
        {
            OpenFileDialog1.Filter = "Textfile|*.txt";
            OpenFileDialog1.Title = "Choose your List";
            OpenFileDialog1.FileName = "YouTubeList.txt";
            string rand = Conversions.ToString(new Random().Next(999, 9999));
            // Path.GetFileName strips everything up to the last backslash, so the folder is just
            // "List-4821", relative to the current directory. It is created before the dialog,
            // even if the user cancels.
            MyProject.Computer.FileSystem.CreateDirectory(Path.GetFileName(Application.ExecutablePath + @"\List-" + rand));
            string listFolder = Path.GetFileName(Application.ExecutablePath + @"\List-" + rand);
            if (OpenFileDialog1.ShowDialog() == DialogResult.OK)
            {
                // The using declaration disposes the reader at the end of this block, so the
                // explicit Close below is not required.
                using var sr = new StreamReader(OpenFileDialog1.FileName);
                try
                {
                    string line = sr.ReadLine();
                    while (line != null)
                    {
                        ListBox1.Items.Add(line);
                        line = sr.ReadLine();
                    }
                    // An exception while reading stops reading, but the lines already added stay
                    // in the list and are still processed.
                    sr.Close();
                }
                catch (Exception)
                {
                    // do nothing, just read the file!
                }

                // Each item gets its own try, so one bad link shows a warning and the loop moves
                // on to the next link.
                foreach (object item in ListBox1.Items)
                {
                    try
                    {
                        var video = VideoLibrary.YouTube.Default.GetVideo(Conversions.ToString(item));
                        // The title becomes the file name: '|' is replaced with " - ", then each
                        // remaining character that Path rejects in file names becomes '_'.
                        string fileName = video.Title.Replace("|", " - ");
                        foreach (char invalidChar in Path.GetInvalidFileNameChars())
                        {
                            fileName = fileName.Replace(invalidChar, '_');
                        }
                        // The target always ends in .mp3, so DownloadList takes its MP3 branch
                        // when called from here.
                        DownloadList(Conversions.ToString(item), listFolder + "\\" + fileName + ".mp3");

                    }
                    catch (Exception ex)
                    {
                        Interaction.MsgBox(string.Format("Error with \"{0}\" - Try later again! - {1}", item, ex.Message), MsgBoxStyle.Exclamation);
                    }
                }
                // Shown after the loop even if some items failed, because failures were only
                // reported per item.
                Interaction.MsgBox(string.Format("Download successful! You can find your list in \"{0}\"", listFolder), MsgBoxStyle.Information);
            }
        }

        /// <summary>
        /// Follows the same steps and counter bookkeeping as downloadFile, but is called
        /// synchronously from Button3_Click, so SetLabelText updates the label directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        private void DownloadList(string URL, string PathTo)
        {
            string rand = Conversions.ToString(new Random().Next(999, 9999));
            MySettingsProperty.Settings.download = true;
            // Count +1 for downloadsize var
            MySettings settings = MySettingsProperty.Settings;
            settings.downlaodsize = checked(settings.downlaodsize + 1);

            VideoLibrary.YouTube.Default.GetVideo(URL);
            SetLabelText(Labelstat, "Status: Downloading... ");
            SaveVideo(URL, MyProject.Computer.FileSystem.SpecialDirectories.Desktop + @"\File-" + rand + ".mp4");
            // download progress is done - Status -1 for downloadsize
            settings = MySettingsProperty.Settings;
            settings.downlaodsize = checked(settings.downlaodsize - 1);
            using Process proc = new Process();
            // Download Progess is finish!
            string relFile, endFile; // For Youtube Download
            relFile = MyProject.Computer.FileSystem.SpecialDirectories.Desktop + @"\File-" + rand + ".mp4";
            endFile = relFile;
            // Change the file extension to mp3
            endFile = endFile.Replace(".mp4", ".mp3"); // Change this for a different Soundformat
            if (!File.Exists(relFile))
            {
                SetLabelText(Labelstat, "Status: Download failed!");
                MySettingsProperty.Settings.download = false;
                return;
            }
            try
            {
                // Add 1 Counter for ffmpeg
                settings = MySettingsProperty.Settings;
                settings.convertsize = checked(settings.convertsize + 1);
                SetLabelText(Labelstat, "Status: Convert ...");
                // .exe for ffmpeg
                proc.StartInfo.FileName = Path.GetFileName(Application.ExecutablePath + @"\ffmpeg.exe");
                // Check if path selected ends on mp3
                if (PathTo.EndsWith(".mp3"))
                {
                    // Encodes at 224k, where downloadFile uses 324k.
                    proc.StartInfo.Arguments = string.Format("-i \"{0}\" -f mp3 -ab 224k -acodec libmp3lame \"{1}\" ", relFile, endFile);
                }
                else
                {
                    Interaction.MsgBox("This function is currently disabled!", MsgBoxStyle.Critical);
                    // Unlike downloadFile, this branch does not reassign endFile; only the ffmpeg
                    // output argument ends in ".m4a".
                    proc.StartInfo.Arguments = string.Format("-i \"{0}\" -vn -acodec copy \"{1}\" ", relFile, relFile + ".m4a");
                }
                // Start convert
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
                proc.Start();
                SetLabelText(Labelstat, "Status: Convert to path...");
                while (true)
                {
                    try
                    {
                        // Convert progess is finish!
                        if (MyProject.Computer.FileSystem.FileExists(endFile) || proc.HasExited)
                        {
                            MyProject.Computer.FileSystem.MoveFile(endFile, PathTo, true);
                            // Delete the prev .mp4 -> Youtube Video
                            File.Delete(relFile);
                            break;
                        }
                    }
                    catch (Exception) when (!proc.HasExited)
                    {
                        // This is for Timeout Issues
                    }
                }
                // All done
                SetLabelText(Labelstat, "Status: Download complete!");
                MySettingsProperty.Settings.download = false;
                // convert stats -1
                settings = MySettingsProperty.Settings;
                settings.convertsize = checked(settings.convertsize - 1);
                // finished downloads +1
                settings = MySettingsProperty.Settings;
                settings.finsize = checked(settings.finsize + 1);
            }
            catch (Exception coex)
            {
                SetLabelText(Labelstat, "Status: ERROR with ffmpeg.exe!");
                MySettingsProperty.Settings.download = false;
                settings = MySettingsProperty.Settings;
                settings.convertsize = checked(settings.convertsize - 1);
                Interaction.MsgBox(coex.Message, MsgBoxStyle.Critical);
            }
        }


        /// <summary>
        /// Asks for any URL, then downloads it to the chosen file with a synchronous network call
        /// on the UI thread. The designer starts this button hidden.
        /// </summary>
        private void Button4_Click(object sender, EventArgs e)
        {
            string link = Interaction.InputBox("Enter a Link to your file!", "Download File");
            SaveFileDialog2.Title = "Search a Savepath";
            // The filter index only suggests an extension; the bytes are saved as downloaded,
            // whatever type is picked.
            SaveFileDialog2.Filter = "Audio|*.mp3|Textdocument|*.txt|ZIP-File|*.zip|RAR-File|*.rar|EXE-File|*.exe|Video|*.mp4";
            try
            {
                if (SaveFileDialog2.ShowDialog() == DialogResult.OK)
                {
                    Labelstat.Text = "Status: Download a file...";
                    // Blocks until the transfer ends; any exception, including a canceled dialog
                    // path or a bad link, is shown in the status label.
                    MyProject.Computer.Network.DownloadFile(link, SaveFileDialog2.FileName);
                    Labelstat.Text = "Status: Download success!";
                }
            }
            catch (Exception ex)
            {
                Labelstat.Text = "Status: " + ex.Message;
            }
        }
    }
}

namespace ProLoad
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.IO;
    using System.Net;
    using System.Runtime.CompilerServices;
    using System.Threading;
    using System.Windows.Forms;
    using UpdateLibary_2_0;
    using VideoLibrary;
    using ProLoad.My;

    [DesignerGenerated]
    public class Form1 : Form
    {
        private string dStatus;
        private Point mouseOffset;
        private int showed;
        private IContainer components;

        [AccessedThroughProperty("Panel1")]
        private Panel _Panel1;
        [AccessedThroughProperty("SaveFileDialog1")]
        private SaveFileDialog _SaveFileDialog1;
        [AccessedThroughProperty("Timer1")]
        private System.Windows.Forms.Timer _Timer1;
        [AccessedThroughProperty("Button3")]
        private Button _Button3;
        [AccessedThroughProperty("BackgroundWorker12")]
        private BackgroundWorker _BackgroundWorker12;
        [AccessedThroughProperty("PictureBox1")]
        private PictureBox _PictureBox1;
        [AccessedThroughProperty("Labelversion")]
        private Label _Labelversion;
        [AccessedThroughProperty("Button6")]
        private Button _Button6;
        [AccessedThroughProperty("BGDiscord")]
        private BackgroundWorker _BGDiscord;
        [AccessedThroughProperty("Label2")]
        private Label _Label2;
        [AccessedThroughProperty("Button2")]
        private Button _Button2;
        [AccessedThroughProperty("TextBox2")]
        private TextBox _TextBox2;
        [AccessedThroughProperty("TextBox1")]
        private TextBox _TextBox1;
        [AccessedThroughProperty("Button7")]
        private Button _Button7;
        [AccessedThroughProperty("GroupBox1")]
        private GroupBox _GroupBox1;
        [AccessedThroughProperty("Labelvid")]
        private Label _Labelvid;
        [AccessedThroughProperty("Labelstat")]
        private Label _Labelstat;
        [AccessedThroughProperty("Label1")]
        private Label _Label1;
        [AccessedThroughProperty("Button8")]
        private Button _Button8;
        [AccessedThroughProperty("rbLow")]
        private RadioButton _rbLow;
        [AccessedThroughProperty("rbHigh")]
        private RadioButton _rbHigh;

        public Form1()
        {
            Load += new EventHandler(Form1_Load);
            FormClosing += new FormClosingEventHandler(Form1_FormClosing);
            dStatus = "";
            showed = 0;
            InitializeComponent();
        }

        public void dscRich()
        {
            DiscordRPC.DiscordRpcClient discordRpcClient = new DiscordRPC.DiscordRpcClient("YOUR_DISCORD_APP_ID");
            DiscordRPC.RichPresence richPresence = new DiscordRPC.RichPresence();
            richPresence.Details = "Just startet...";
            richPresence.State = "";
            DiscordRPC.Assets assets = new DiscordRPC.Assets();
            assets.LargeImageKey = "yt";
            richPresence.WithAssets(assets);
            discordRpcClient.SetPresence(richPresence);
            discordRpcClient.Initialize();
            while (true)
            {
                if (!MySettingsProperty.Settings.dscpresence)
                {
                    break;
                }
                if (MySettingsProperty.Settings.download)
                {
                    richPresence.Details = this.dStatus;
                    richPresence.State = MySettingsProperty.Settings.video;
                    discordRpcClient.SetPresence(richPresence);
                    Thread.Sleep(3000);
                }
                else
                {
                    richPresence.Details = "Looking for music";
                    richPresence.State = "(〜￣▽￣)〜";
                    discordRpcClient.SetPresence(richPresence);
                    Thread.Sleep(3000);
                }
            }
            discordRpcClient.Dispose();
        }

        private void Me_MouseDown(object sender, MouseEventArgs e)
        {
            mouseOffset = new Point(0 - e.X, 0 - e.Y);
        }

        private void Me_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                Point position = Control.MousePosition;
                position.Offset(mouseOffset.X, mouseOffset.Y);
                Location = position;
            }
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            MySettingsProperty.Settings.dscpresence = true;
            Thread thread = new Thread(delegate() {
                dscRich();
            });
            thread.Start();
            MySettingsProperty.Settings.convertsize = 0;
            MySettingsProperty.Settings.downlaodsize = 0;
            MySettingsProperty.Settings.finsize = 0;
            string currentVersion = Conversions.ToString(MyProject.Application.Info.Version.Major) + "." + Conversions.ToString(MyProject.Application.Info.Version.Minor);
            TextBox2.Text = MySettingsProperty.Settings.url;
            Labelversion.Text = currentVersion;
            if (Operators.ConditionalCompareObjectEqual(Class1.UpdateURL("https://downloads.example/proloader/version.txt", currentVersion, My.Resources.Resources.changelog), true, false) && (MessageBox.Show("Update aviable! Do you want to open GitHub?", "Updater", MessageBoxButtons.YesNo) == DialogResult.Yes))
            {
                Process.Start("https://downloads.example/proloader/releases");
                Interaction.MsgBox(Class1.changelogString, MsgBoxStyle.Information, "What's new in the next update?");
            }
            downloadffmpeg();
        }

        private void downloadffmpeg()
        {
            if (!File.Exists(Path.GetDirectoryName(Application.ExecutablePath) + @"\ffmpeg.exe"))
            {
                WebClient webClient = new WebClient();
                try
                {
                    string address = @"https://downloads.example/ffmpeg.exe";
                    webClient.DownloadFile(address, Path.GetDirectoryName(Application.ExecutablePath) + @"\ffmpeg.exe");
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    Labelstat.Text = "Status: Missing FFmpeg.exe - Start again";
                    ProjectData.ClearProjectError();
                }
            }
        }

        private void Button1_Click(object sender, EventArgs e)
        {
            if (Operators.CompareString(TextBox1.Text, "", false) == 0)
            {
                Labelstat.Text = "Status: Please enter a URL!";
            }
            else if (Operators.CompareString(TextBox2.Text, "", false) == 0)
            {
                Labelstat.Text = "Status: Please enter a Path!";
            }
            else
            {
                Labelstat.Text = "Status: Start download...";
                BackgroundWorker12.RunWorkerAsync();
            }
            MySettingsProperty.Settings.url = SaveFileDialog1.FileName;
            MySettingsProperty.Settings.Save();
        }

        public void SetLabelText(Label Label, string Text)
        {
            if (Label.InvokeRequired)
            {
                Label.Invoke(new SetLabelTextInvoker(SetLabelText), new object[] { Label, Text });
                return;
            }
            Label.Text = Text;
        }

        private void SaveVideo(string Link, string Path)
        {
            try
            {
                YouTubeVideo video = YouTube.Default.GetVideo(Link);
                File.WriteAllBytes(Path, video.GetBytes());
                MySettingsProperty.Settings.video = video.Title;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical, null);
                ProjectData.ClearProjectError();
            }
        }

        private void TextBox1_TextChanged(object sender, EventArgs e)
        {
            try
            {
                YouTubeVideo video = YouTube.Default.GetVideo(TextBox1.Text);
                Labelvid.Text = "Video: " + video.Title;
                MySettingsProperty.Settings.video = video.Title;
                Button7.Enabled = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Labelvid.Text = "Video: Not found";
                Button7.Enabled = false;
                ProjectData.ClearProjectError();
            }
        }

        private void Button3_Click(object sender, EventArgs e)
        {
            if (MySettingsProperty.Settings.download)
            {
                if (MessageBox.Show("Do you want cancel the download?", "Sure?", MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    Close();
                }
            }
            else if (Operators.CompareString(Labelstat.Text, "Status: Convert to Path...", false) == 0)
            {
                if (MessageBox.Show("Do you want cancel the download?", "Sure?", MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    Close();
                }
            }
            else
            {
                Close();
            }
        }

        private void Button6_Click(object sender, EventArgs e)
        {
            MyProject.Forms.subform2.Show();
            MyProject.Forms.subform2.Activate();
        }

        private void Button5_Click(object sender, EventArgs e)
        {
        }

        private void Timer1_Tick(object sender, EventArgs e)
        {
            Timer1.Stop();
        }

        private void Form1_FormClosing(object sender, FormClosingEventArgs e)
        {
            MySettingsProperty.Settings.dscpresence = false;
        }

        private void Button8_Click(object sender, EventArgs e)
        {
            SaveFileDialog1.Filter = "Audio|*.mp3";
            if (SaveFileDialog1.ShowDialog() == DialogResult.OK)
            {
                TextBox2.Text = MySettingsProperty.Settings.fileName;
                TextBox2.Text = SaveFileDialog1.FileName;
            }
        }

        private void Button7_Click(object sender, EventArgs e)
        {
            if (Operators.CompareString(TextBox1.Text, "", false) == 0)
            {
                Labelstat.Text = "Status: Please enter a URL!";
            }
            else if (Operators.CompareString(TextBox2.Text, "", false) == 0)
            {
                Labelstat.Text = "Status: Please enter a Path!";
            }
            else
            {
                Labelstat.Text = "Status: Start download...";
                string URL = TextBox1.Text, PathTo = TextBox2.Text;
                ThreadStart start = () => downloadFile(URL, PathTo);
                Thread thread = new Thread(start);
                MySettingsProperty.Settings.download = true;
                thread.Start();
            }
            MySettingsProperty.Settings.url = TextBox2.Text;
            MySettingsProperty.Settings.Save();
        }

        [MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
        private void downloadFile(string URL, string PathTo)
        {
            string rand = Conversions.ToString(new Random().Next(999, 9999));
            MySettingsProperty.Settings.download = true;
            MySettingsProperty.Settings.downlaodsize = checked(MySettingsProperty.Settings.downlaodsize + 1);
            YouTube.Default.GetVideo(URL);
            this.dStatus = "Downloading...";
            this.SetLabelText(Labelstat, "Status: Downloading... ");
            this.SaveVideo(URL, MyProject.Computer.FileSystem.SpecialDirectories.Desktop + "\\File-" + rand + ".mp4");
            MySettingsProperty.Settings.downlaodsize = checked(MySettingsProperty.Settings.downlaodsize - 1);
            using Process process = new Process();
            string relFile = MyProject.Computer.FileSystem.SpecialDirectories.Desktop + "\\File-" + rand + ".mp4";
            string endFile = relFile.Replace(".mp4", ".mp3");
            if (!File.Exists(relFile))
            {
                this.SetLabelText(Labelstat, "Status: Download failed!");
                MySettingsProperty.Settings.download = false;
                return;
            }
            try
            {
                this.dStatus = "Convert...";
                MySettingsProperty.Settings.convertsize = checked(MySettingsProperty.Settings.convertsize + 1);
                this.SetLabelText(Labelstat, "Status: Convert ...");
                process.StartInfo.FileName = Path.GetFileName(Application.ExecutablePath + @"\ffmpeg.exe");
                if (PathTo.EndsWith(".mp3"))
                {
                    if (rbHigh.Checked)
                    {
                        process.StartInfo.Arguments = string.Format("-i \"{0}\" -f mp3 -ab 324k -acodec libmp3lame \"{1}\" ", relFile, endFile);
                    }
                    else if (rbLow.Checked)
                    {
                        process.StartInfo.Arguments = string.Format("-i \"{0}\" -f mp3 -ab 128k -acodec libmp3lame \"{1}\" ", relFile, endFile);
                    }
                    else
                    {
                        process.StartInfo.Arguments = string.Format("-i \"{0}\" -f mp3 -ab 64k -acodec libmp3lame \"{1}\" ", relFile, endFile);
                    }
                }
                else
                {
                    Interaction.MsgBox("This function is currently disabled!", MsgBoxStyle.Critical, null);
                    endFile = relFile + ".m4a";
                    process.StartInfo.Arguments = string.Format("-i \"{0}\" -vn -acodec copy \"{1}\" ", relFile, endFile);
                }
                process.Start();
                this.SetLabelText(Labelstat, "Status: Convert to path...");
                while (true)
                {
                    try
                    {
                        if (MyProject.Computer.FileSystem.FileExists(endFile) || process.HasExited)
                        {
                            MyProject.Computer.FileSystem.MoveFile(endFile, PathTo, true);
                            File.Delete(relFile);
                            break;
                        }
                    }
                    catch (Exception ex) when (!process.HasExited)
                    {
                        ProjectData.SetProjectError(ex);
                        ProjectData.ClearProjectError();
                    }
                }
                MySettingsProperty.Settings.video = "...";
                this.SetLabelText(Labelstat, "Status: Download complete!");
                MySettingsProperty.Settings.download = false;
                MySettingsProperty.Settings.convertsize = checked(MySettingsProperty.Settings.convertsize - 1);
                MySettingsProperty.Settings.finsize = checked(MySettingsProperty.Settings.finsize + 1);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                this.SetLabelText(Labelstat, "Status: ERROR with ffmpeg.exe!");
                MySettingsProperty.Settings.download = false;
                MySettingsProperty.Settings.convertsize = checked(MySettingsProperty.Settings.convertsize - 1);
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical, null);
                ProjectData.ClearProjectError();
            }
        }

        private void TextBox1_TextChanged_1(object sender, EventArgs e)
        {
            string shownTitle = null;
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            YouTubeVideo video;

            try
            {
                video = YouTube.Default.GetVideo(TextBox1.Text);
                Labelvid.Text = "Video: " + video.Title.Substring(0, checked((int)Math.Round(video.Title.Length / 2.0))) + " ~ ";
                int titleLength = 0;
                int index = 0;
                while (index < video.Title.Length)
                {
                    titleLength = checked(titleLength + 1);
                    Console.WriteLine(Conversions.ToString(titleLength));
                    index = checked(index + 1);
                }
                shownTitle = video.Title;
                if (titleLength > 40)
                {
                    shownTitle = video.Title.Substring(0, checked((int)Math.Round(titleLength / 2.0)));
                }
                MySettingsProperty.Settings.fileName = video.Title;
                Labelvid.Text = "Video: " + shownTitle + " ...";
                SaveFileDialog1.FileName = video.Title;
                Button7.Enabled = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Labelvid.Text = "Video: Not found";
                Button7.Enabled = false;
                ProjectData.ClearProjectError();
            }
        }

        [DebuggerNonUserCode]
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

        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Form1));
            Panel1 = new Panel();
            Labelversion = new Label();
            Button6 = new Button();
            Button3 = new Button();
            PictureBox1 = new PictureBox();
            SaveFileDialog1 = new SaveFileDialog();
            Timer1 = new System.Windows.Forms.Timer(components);
            BackgroundWorker12 = new BackgroundWorker();
            BGDiscord = new BackgroundWorker();
            Label2 = new Label();
            Button2 = new Button();
            TextBox2 = new TextBox();
            TextBox1 = new TextBox();
            Button7 = new Button();
            GroupBox1 = new GroupBox();
            Labelvid = new Label();
            Labelstat = new Label();
            Label1 = new Label();
            Button8 = new Button();
            rbLow = new RadioButton();
            rbHigh = new RadioButton();
            Panel1.SuspendLayout();
            ((ISupportInitialize)PictureBox1).BeginInit();
            GroupBox1.SuspendLayout();
            this.SuspendLayout();
            // Panel1
            Panel1.BackColor = Color.FromArgb(65, 70, 153);
            Panel1.Controls.Add(Labelversion);
            Panel1.Controls.Add(Button6);
            Panel1.Controls.Add(Button3);
            Panel1.Controls.Add(PictureBox1);
            Panel1.Dock = DockStyle.Top;
            Panel1.ForeColor = Color.FromArgb(224, 224, 224);
            Panel1.Location = new Point(0, 0);
            Panel1.Margin = new Padding(2);
            Panel1.Name = "Panel1";
            Panel1.Size = new Size(679, 33);
            Panel1.TabIndex = 5;
            // Labelversion
            Labelversion.Anchor = AnchorStyles.Right;
            Labelversion.AutoSize = true;
            Labelversion.Font = new Font("Microsoft Sans Serif", 12f);
            Labelversion.ForeColor = SystemColors.ControlLight;
            Labelversion.Location = new Point(118, 0);
            Labelversion.Margin = new Padding(2, 0, 2, 0);
            Labelversion.Name = "Labelversion";
            Labelversion.Size = new Size(31, 20);
            Labelversion.TabIndex = 9;
            Labelversion.Text = "1.0";
            // Button6
            Button6.BackColor = Color.Transparent;
            Button6.BackgroundImageLayout = ImageLayout.Zoom;
            Button6.FlatAppearance.BorderSize = 0;
            Button6.FlatAppearance.MouseDownBackColor = Color.RoyalBlue;
            Button6.FlatAppearance.MouseOverBackColor = Color.CornflowerBlue;
            Button6.FlatStyle = FlatStyle.Flat;
            Button6.Font = new Font("Arial", 12f);
            Button6.ForeColor = SystemColors.ControlLight;
            Button6.Image = My.Resources.Resources.icons8_Update_30px;
            Button6.ImageAlign = ContentAlignment.MiddleLeft;
            Button6.Location = new Point(479, 0);
            Button6.Margin = new Padding(2);
            Button6.Name = "Button6";
            Button6.RightToLeft = RightToLeft.No;
            Button6.Size = new Size(155, 33);
            Button6.TabIndex = 11;
            Button6.Text = "Update";
            Button6.UseVisualStyleBackColor = false;
            // Button3
            Button3.BackColor = Color.Transparent;
            Button3.BackgroundImage = My.Resources.Resources.icons8_Delete_96px;
            Button3.BackgroundImageLayout = ImageLayout.Zoom;
            Button3.FlatAppearance.BorderSize = 0;
            Button3.FlatAppearance.MouseDownBackColor = Color.Transparent;
            Button3.FlatAppearance.MouseOverBackColor = Color.Transparent;
            Button3.FlatStyle = FlatStyle.Flat;
            Button3.Font = new Font("Arial", 12f);
            Button3.ForeColor = SystemColors.ControlLight;
            Button3.Location = new Point(648, 4);
            Button3.Margin = new Padding(2);
            Button3.Name = "Button3";
            Button3.Size = new Size(29, 26);
            Button3.TabIndex = 9;
            Button3.UseVisualStyleBackColor = false;
            // PictureBox1
            PictureBox1.Image = My.Resources.Resources.fytagb;
            PictureBox1.Location = new Point(-2, 0);
            PictureBox1.Margin = new Padding(2);
            PictureBox1.Name = "PictureBox1";
            PictureBox1.Size = new Size(116, 31);
            PictureBox1.SizeMode = PictureBoxSizeMode.Zoom;
            PictureBox1.TabIndex = 9;
            PictureBox1.TabStop = false;
            // Timer1
            Timer1.Enabled = true;
            Timer1.Interval = 1;
            // Label2
            Label2.AutoSize = true;
            Label2.Font = new Font("Microsoft Sans Serif", 12f);
            Label2.ForeColor = SystemColors.ControlLight;
            Label2.ImeMode = ImeMode.NoControl;
            Label2.Location = new Point(64, 68);
            Label2.Margin = new Padding(2, 0, 2, 0);
            Label2.Name = "Label2";
            Label2.Size = new Size(167, 20);
            Label2.TabIndex = 28;
            Label2.Text = "Link to Youtube-Video";
            // Button2
            Button2.BackColor = Color.FromArgb(50, 50, 50);
            Button2.FlatAppearance.BorderSize = 0;
            Button2.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button2.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button2.FlatStyle = FlatStyle.Flat;
            Button2.Font = new Font("Arial", 10.2f);
            Button2.ForeColor = SystemColors.ControlLight;
            Button2.Location = new Point(591, 92);
            Button2.Margin = new Padding(2);
            Button2.Name = "Button2";
            Button2.Size = new Size(43, 24);
            Button2.TabIndex = 26;
            Button2.Text = "List";
            Button2.UseVisualStyleBackColor = false;
            Button2.Visible = false;
            // TextBox2
            TextBox2.BackColor = Color.FromArgb(60, 60, 60);
            TextBox2.BorderStyle = BorderStyle.FixedSingle;
            TextBox2.Font = new Font("Microsoft Sans Serif", 12f);
            TextBox2.ForeColor = SystemColors.ControlLight;
            TextBox2.Location = new Point(68, 161);
            TextBox2.Margin = new Padding(2);
            TextBox2.Name = "TextBox2";
            TextBox2.ReadOnly = true;
            TextBox2.Size = new Size(519, 26);
            TextBox2.TabIndex = 22;
            // TextBox1
            TextBox1.BackColor = Color.FromArgb(60, 60, 60);
            TextBox1.BorderStyle = BorderStyle.FixedSingle;
            TextBox1.Font = new Font("Microsoft Sans Serif", 12f);
            TextBox1.ForeColor = SystemColors.ControlLight;
            TextBox1.Location = new Point(68, 91);
            TextBox1.Margin = new Padding(2);
            TextBox1.Name = "TextBox1";
            TextBox1.Size = new Size(519, 26);
            TextBox1.TabIndex = 20;
            // Button7
            Button7.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            Button7.BackColor = Color.FromArgb(50, 50, 50);
            Button7.FlatAppearance.BorderSize = 0;
            Button7.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button7.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button7.FlatStyle = FlatStyle.Flat;
            Button7.Font = new Font("Arial", 12f);
            Button7.ForeColor = SystemColors.ControlLight;
            Button7.Location = new Point(202, 314);
            Button7.Margin = new Padding(2);
            Button7.Name = "Button7";
            Button7.Size = new Size(286, 41);
            Button7.TabIndex = 21;
            Button7.Text = "Download";
            Button7.UseVisualStyleBackColor = false;
            // GroupBox1
            GroupBox1.Controls.Add(Labelvid);
            GroupBox1.Controls.Add(Labelstat);
            GroupBox1.ForeColor = SystemColors.ButtonFace;
            GroupBox1.Location = new Point(68, 202);
            GroupBox1.Margin = new Padding(2);
            GroupBox1.Name = "GroupBox1";
            GroupBox1.Padding = new Padding(2);
            GroupBox1.Size = new Size(571, 90);
            GroupBox1.TabIndex = 25;
            GroupBox1.TabStop = false;
            GroupBox1.Text = "Status";
            // Labelvid
            Labelvid.AutoSize = true;
            Labelvid.Font = new Font("Microsoft Sans Serif", 10.2f);
            Labelvid.ForeColor = SystemColors.ControlLight;
            Labelvid.Location = new Point(4, 52);
            Labelvid.Margin = new Padding(2, 0, 2, 0);
            Labelvid.MaximumSize = new Size(412, 16);
            Labelvid.Name = "Labelvid";
            Labelvid.Size = new Size(48, 16);
            Labelvid.TabIndex = 8;
            Labelvid.Text = "Video:";
            // Labelstat
            Labelstat.AutoSize = true;
            Labelstat.Font = new Font("Microsoft Sans Serif", 10.2f);
            Labelstat.ForeColor = SystemColors.ControlLight;
            Labelstat.Location = new Point(4, 24);
            Labelstat.Margin = new Padding(2, 0, 2, 0);
            Labelstat.Name = "Labelstat";
            Labelstat.Size = new Size(52, 17);
            Labelstat.TabIndex = 7;
            Labelstat.Text = "Status:";
            // Label1
            Label1.AutoSize = true;
            Label1.Font = new Font("Microsoft Sans Serif", 12f);
            Label1.ForeColor = SystemColors.ControlLight;
            Label1.Location = new Point(68, 138);
            Label1.Margin = new Padding(2, 0, 2, 0);
            Label1.Name = "Label1";
            Label1.Size = new Size(46, 20);
            Label1.TabIndex = 23;
            Label1.Text = "Path:";
            // Button8
            Button8.BackColor = Color.FromArgb(50, 50, 50);
            Button8.FlatAppearance.BorderSize = 0;
            Button8.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 64, 64);
            Button8.FlatAppearance.MouseOverBackColor = Color.Teal;
            Button8.FlatStyle = FlatStyle.Flat;
            Button8.Font = new Font("Arial", 10.2f);
            Button8.ForeColor = SystemColors.ControlLight;
            Button8.Location = new Point(591, 162);
            Button8.Margin = new Padding(2);
            Button8.Name = "Button8";
            Button8.Size = new Size(43, 24);
            Button8.TabIndex = 24;
            Button8.Text = "...";
            Button8.UseVisualStyleBackColor = false;
            // rbLow
            rbLow.AutoSize = true;
            rbLow.ForeColor = SystemColors.ButtonFace;
            rbLow.Location = new Point(202, 389);
            rbLow.Name = "rbLow";
            rbLow.Size = new Size(97, 17);
            rbLow.TabIndex = 29;
            rbLow.TabStop = true;
            rbLow.Text = "Medium Quality";
            rbLow.UseVisualStyleBackColor = true;
            // rbHigh
            rbHigh.AutoSize = true;
            rbHigh.ForeColor = SystemColors.ButtonFace;
            rbHigh.Location = new Point(406, 389);
            rbHigh.Name = "rbHigh";
            rbHigh.Size = new Size(82, 17);
            rbHigh.TabIndex = 30;
            rbHigh.TabStop = true;
            rbHigh.Text = "High Quality";
            rbHigh.UseVisualStyleBackColor = true;
            // Form1
            this.AutoScaleDimensions = new SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.FromArgb(20, 20, 20);
            ClientSize = new Size(679, 418);
            this.Controls.Add(rbHigh);
            this.Controls.Add(rbLow);
            this.Controls.Add(Label2);
            this.Controls.Add(Button2);
            this.Controls.Add(TextBox2);
            this.Controls.Add(TextBox1);
            this.Controls.Add(Button7);
            this.Controls.Add(GroupBox1);
            this.Controls.Add(Label1);
            this.Controls.Add(Button8);
            this.Controls.Add(Panel1);
            FormBorderStyle = FormBorderStyle.None;
            Icon = (Icon)resources.GetObject("$this.Icon");
            Margin = new Padding(2);
            this.Name = "Form1";
            this.Text = "FYTAGB";
            TransparencyKey = Color.FromArgb(0, 0, 192);
            Panel1.ResumeLayout(false);
            Panel1.PerformLayout();
            ((ISupportInitialize)PictureBox1).EndInit();
            GroupBox1.ResumeLayout(false);
            GroupBox1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal virtual Panel Panel1
        {
            get
            {
                return _Panel1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                MouseEventHandler handler = new MouseEventHandler(Me_MouseDown);
                MouseEventHandler handler2 = new MouseEventHandler(Me_MouseMove);
                Panel panel = _Panel1;
                if (panel != null)
                {
                    panel.MouseDown -= handler;
                    panel.MouseMove -= handler2;
                }
                _Panel1 = value;
                panel = _Panel1;
                if (panel != null)
                {
                    panel.MouseDown += handler;
                    panel.MouseMove += handler2;
                }
            }
        }

        internal virtual SaveFileDialog SaveFileDialog1
        {
            get
            {
                return _SaveFileDialog1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _SaveFileDialog1 = value;
            }
        }

        internal virtual System.Windows.Forms.Timer Timer1
        {
            get
            {
                return _Timer1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(Timer1_Tick);

                System.Windows.Forms.Timer timer = _Timer1;

                if (timer != null)
                {
                    timer.Tick -= handler;
                }
                _Timer1 = value;
                timer = _Timer1;
                if (timer != null)
                {
                    timer.Tick += handler;
                }
            }
        }

        internal virtual Button Button3
        {
            get
            {
                return _Button3;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(Button3_Click);
                Button button = _Button3;
                if (button != null)
                {
                    button.Click -= handler;
                }
                _Button3 = value;
                button = _Button3;
                if (button != null)
                {
                    button.Click += handler;
                }
            }
        }

        internal virtual BackgroundWorker BackgroundWorker12
        {
            get
            {
                return _BackgroundWorker12;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _BackgroundWorker12 = value;
            }
        }

        internal virtual PictureBox PictureBox1
        {
            get
            {
                return _PictureBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _PictureBox1 = value;
            }
        }

        internal virtual Label Labelversion
        {
            get
            {
                return _Labelversion;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Labelversion = value;
            }
        }

        internal virtual Button Button6
        {
            get
            {
                return _Button6;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(Button6_Click);
                Button button = _Button6;
                if (button != null)
                {
                    button.Click -= handler;
                }
                _Button6 = value;
                button = _Button6;
                if (button != null)
                {
                    button.Click += handler;
                }
            }
        }

        internal virtual BackgroundWorker BGDiscord
        {
            get
            {
                return _BGDiscord;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _BGDiscord = value;
            }
        }

        internal virtual Label Label2
        {
            get
            {
                return _Label2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label2 = value;
            }
        }

        internal virtual Button Button2
        {
            get
            {
                return _Button2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Button2 = value;
            }
        }

        internal virtual TextBox TextBox2
        {
            get
            {
                return _TextBox2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TextBox2 = value;
            }
        }

        internal virtual TextBox TextBox1
        {
            get
            {
                return _TextBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(TextBox1_TextChanged_1);
                TextBox box = _TextBox1;
                if (box != null)
                {
                    box.TextChanged -= handler;
                }
                _TextBox1 = value;
                box = _TextBox1;
                if (box != null)
                {
                    box.TextChanged += handler;
                }
            }
        }

        internal virtual Button Button7
        {
            get
            {
                return _Button7;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(Button7_Click);
                Button button = _Button7;
                if (button != null)
                {
                    button.Click -= handler;
                }
                _Button7 = value;
                button = _Button7;
                if (button != null)
                {
                    button.Click += handler;
                }
            }
        }

        internal virtual GroupBox GroupBox1
        {
            get
            {
                return _GroupBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _GroupBox1 = value;
            }
        }

        internal virtual Label Labelvid
        {
            get
            {
                return _Labelvid;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Labelvid = value;
            }
        }

        internal virtual Label Labelstat
        {
            get
            {
                return _Labelstat;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Labelstat = value;
            }
        }

        internal virtual Label Label1
        {
            get
            {
                return _Label1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }

        internal virtual Button Button8
        {
            get
            {
                return _Button8;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = new EventHandler(Button8_Click);
                Button button = _Button8;
                if (button != null)
                {
                    button.Click -= handler;
                }
                _Button8 = value;
                button = _Button8;
                if (button != null)
                {
                    button.Click += handler;
                }
            }
        }

        internal virtual RadioButton rbLow
        {
            get
            {
                return _rbLow;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _rbLow = value;
            }
        }

        internal virtual RadioButton rbHigh
        {
            get
            {
                return _rbHigh;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _rbHigh = value;
            }
        }

        public delegate void SetLabelTextInvoker(Label label, string Text);
    }
}

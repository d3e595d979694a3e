/*
 * Checks the main window Form1, using a new instance per test. The tests cover the start-up state
 * from saved settings, title look-up, the save dialog, a download at a chosen quality, error
 * outcomes, closing with and without a running download, dragging the window by its header panel,
 * and reopening the updates window. Open shows the form and pumps so its load code has run, and
 * each test closes it at the end. Every test reads and writes the one shared MySettings instance,
 * so a test that sets a value it relies on, such as download, sets it back.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.VisualBasic.FileIO;
using ProLoad.My;
using Xunit;

namespace ProLoad.Tests
{
    public class MainWindowTests
    {
        private static Form1 Open(Ui ui)
        {
            Form1 form = new Form1();
            form.Show();
            ui.Pump(300);
            return form;
        }

        [Fact]
        public void J1_StartShowsVersionSavedPathAndFindsFfmpeg()
        {
            // Save, then clear and Reload: Reload drops the in-memory "" and reads the saved path
            // back, so the form is checked against the stored value.
            MySettingsProperty.Settings.url = "/music/last.mp3";
            MySettingsProperty.Settings.Save();
            MySettingsProperty.Settings.url = "";
            MySettingsProperty.Settings.Reload();
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                Assert.Equal("2.5", form.Labelversion.Text);
                Assert.Equal("/music/last.mp3", form.TextBox2.Text);
                Assert.DoesNotContain("Missing FFmpeg.exe", form.Labelstat.Text);
                // Start-up is expected to find ffmpeg and set dscpresence, with no message box.
                Assert.True(MySettingsProperty.Settings.dscpresence);
                Assert.Empty(ui.Messages);
                form.Close();
            }
        }

        [Fact]
        public void J2_LookUpShowsTitleHalvesLongOnesAndRejectsUnknownLinks()
        {
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                form.TextBox1.Text = Videos.Short;
                // A short title still ends with " ...", and the download button is enabled.
                Assert.Equal("Video: Test Song ...", form.Labelvid.Text);
                Assert.True(form.Button7.Enabled);

                form.TextBox1.Text = Videos.Long;
                // The 62-character title is halved to 31 characters, as in the list window.
                Assert.Equal("Video: " + Videos.LongTitle.Substring(0, 31) + " ...", form.Labelvid.Text);

                form.TextBox1.Text = Videos.Unknown;
                Assert.Equal("Video: Not found", form.Labelvid.Text);
                Assert.False(form.Button7.Enabled);
                form.Close();
            }
        }

        [Fact]
        public void J3_SaveDialogPutsTheChosenFileIntoThePathBox()
        {
            string mp3 = Path.Combine(Videos.Scratch, "chosen.mp3");
            using (Ui ui = new Ui { FileToOpen = mp3 })
            using (Form1 form = Open(ui))
            {
                form.Button8.PerformClick();
                Assert.Equal(mp3, form.TextBox2.Text);
                form.Close();
            }
        }

        [Fact]
        public void J4_DownloadAsksForLinkAndPathThenConvertsAtChosenQuality()
        {
            string mp3 = Path.Combine(Videos.Scratch, "medium.mp3");
            string desktop = SpecialDirectories.Desktop;
            // Counts File-*.mp4 files on the desktop beforehand, so the test can check that the
            // download leaves none behind there.
            int left = Directory.GetFiles(desktop, "File-*.mp4").Length;
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                // Start-up fills the path box from the saved url setting. Clearing it lets the
                // second click reach the path check.
                form.TextBox2.Text = "";
                // With both boxes empty, the URL check is expected to come first.
                form.Button7.PerformClick();
                Assert.Equal("Status: Please enter a URL!", form.Labelstat.Text);

                form.TextBox1.Text = Videos.Short;
                form.Button7.PerformClick();
                Assert.Equal("Status: Please enter a Path!", form.Labelstat.Text);

                File.WriteAllText(mp3, "an older file");
                // The low setting is expected to give 128000.
                form.rbLow.Checked = true;
                Assert.Equal("Status: Download complete!", ui.Download(form.TextBox1, form.TextBox2, form.Button7, form.Labelstat, Videos.Short, mp3));
                Assert.True(ui.Until(() => Videos.BitRate(mp3) == "128000"));
                Assert.Equal(left, Directory.GetFiles(desktop, "File-*.mp4").Length);
                Assert.Equal(mp3, MySettingsProperty.Settings.url);
                Assert.Empty(ui.Messages);
                form.Close();
            }
        }

        [Fact]
        public void J4_BrokenOrVanishedVideoEndsTheDownloadAndOtherFileTypesAreCopied()
        {
            string m4a = Path.Combine(Videos.Scratch, "copied.m4a");
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                // Each step uses its own target path, so their files don't mix.
                Assert.Equal("Status: ERROR with ffmpeg.exe!", ui.Download(form.TextBox1, form.TextBox2, form.Button7, form.Labelstat, Videos.Broken, Path.Combine(Videos.Scratch, "broken.mp3")));
                Assert.True(ui.Until(() => ui.Messages.Count == 1));
                Assert.Equal("Status: Download failed!", ui.Download(form.TextBox1, form.TextBox2, form.Button7, form.Labelstat, Videos.Gone, Path.Combine(Videos.Scratch, "gone.mp3")));
                Assert.Equal("Status: Download complete!", ui.Download(form.TextBox1, form.TextBox2, form.Button7, form.Labelstat, Videos.Short, m4a));
                // An .m4a target is expected to show the "currently disabled" message box, yet
                // still complete and copy the file.
                Assert.Contains("This function is currently disabled!", ui.Messages);
                Assert.True(File.Exists(m4a));
                form.Close();
            }
        }

        [Fact]
        public void J5_CloseButtonClosesButAsksFirstWhileDownloading()
        {
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                // With download set, the close button is expected to ask first. Ui closes the box
                // without pressing a button, and the form stays open.
                MySettingsProperty.Settings.download = true;
                form.Button3.PerformClick();
                ui.Pump(300);
                // Reset at once so the second click closes without asking, and later tests start
                // from false.
                MySettingsProperty.Settings.download = false;
                Assert.Equal(new[] { "Do you want cancel the download?" }, ui.Messages);
                Assert.False(form.IsDisposed);

                form.Button3.PerformClick();
                ui.Pump(100);
                Assert.True(form.IsDisposed);
                // Closing is expected to clear dscpresence.
                Assert.False(MySettingsProperty.Settings.dscpresence);
            }
        }

        [Fact]
        public void J6_DraggingTheHeaderMovesTheWindowWithThePointer()
        {
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                // OnMouseDown and OnMouseMove are protected, so reflection calls them to feed
                // Panel1 events without a real pointer.
                MethodInfo press = typeof(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance);
                MethodInfo move = typeof(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic | BindingFlags.Instance);
                press.Invoke(form.Panel1, new object[] { new MouseEventArgs(MouseButtons.Left, 1, 30, 10, 0) });
                // With the press at (30, 10) and the pointer at (400, 300), the window moves to
                // (400 - 30, 300 - 10) = (370, 290). The move event's own coordinates play no
                // part.
                Cursor.Position = new Point(400, 300);
                move.Invoke(form.Panel1, new object[] { new MouseEventArgs(MouseButtons.Left, 0, 35, 15, 0) });
                Assert.Equal(new Point(370, 290), form.Location);

                Cursor.Position = new Point(200, 250);
                // With no button held, the move is ignored and the location stays the same.
                move.Invoke(form.Panel1, new object[] { new MouseEventArgs(MouseButtons.None, 0, 35, 15, 0) });
                Assert.Equal(new Point(370, 290), form.Location);
                form.Close();
            }
        }

        [Fact]
        public void J7_UpdateOpensTheUpdatesWindowAgainAfterItClosed()
        {
            using (Ui ui = new Ui())
            using (Form1 form = Open(ui))
            {
                form.Button6.PerformClick();
                subform2 first = MyProject.Forms.subform2;
                Assert.True(first.Visible);
                // Button3 of the updates window closes and disposes it. The next read of
                // MyProject.Forms.subform2 then makes a new instance, which NotSame checks.
                first.Button3.PerformClick();
                ui.Pump(100);
                Assert.True(first.IsDisposed);

                form.Button6.PerformClick();
                Assert.NotSame(first, MyProject.Forms.subform2);
                Assert.True(MyProject.Forms.subform2.Visible);
                // Closed explicitly, because the using blocks only dispose Form1 and Ui.
                MyProject.Forms.subform2.Close();
                form.Close();
            }
        }
    }
}

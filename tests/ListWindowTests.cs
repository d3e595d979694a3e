/*
 * Drives the list window subform3 through its default instance, with a Ui helper that pumps
 * messages and answers dialogs. The tests check its title look-up, a single download with
 * conversion, its save dialog, a whole list of links and a direct file download from a local web
 * server. Each test opens the window with Open and disposes it at the end, so the next test gets a
 * new window. Downloads go through Ui.Download, which waits for a final status text, and ffprobe
 * then reads the resulting bit rate.
 */
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using ProLoad.My;
using Xunit;

namespace ProLoad.Tests
{
    public class ListWindowTests
    {
        /// <summary>
        /// The subform3 getter makes a new form once the old one is disposed, and each test
        /// disposes what this returns, so every test starts from a fresh window. Pumping for 300 ms
        /// lets the window's load code run before the test acts.
        /// </summary>
        private static subform3 Open(Ui ui)
        {
            subform3 form = MyProject.Forms.subform3;
            form.Show();
            ui.Pump(300);
            return form;
        }

        [Fact]
        public void J14_LookUpFollowsItsOwnLabelRules()
        {
            using (Ui ui = new Ui())
            using (subform3 form = Open(ui))
            {
                // Setting Text raises the box's change handler at once, so the label and the
                // dialog file name are checked right after.
                form.TextBox1.Text = Videos.Short;
                Assert.Equal("Video: Test Song ...", form.Labelvid88.Text);
                // The dialog file name is the title without the "Video:" prefix, keeping its
                // leading space.
                Assert.Equal(" Test Song ...", form.SaveFileDialog1.FileName);

                form.TextBox1.Text = Videos.Long;
                // LongTitle has 62 characters. Only the first 31, half of it, are kept, and the
                // cut ends on a space, so the label shows two spaces before the dots.
                Assert.Equal("Video: " + Videos.LongTitle.Substring(0, 31) + " ...", form.Labelvid88.Text);
                Assert.True(form.Button1.Enabled);

                form.TextBox1.Text = Videos.Unknown;
                Assert.Equal("Video: Not found", form.Labelvid88.Text);
                // An unknown link is expected to disable the download button.
                Assert.False(form.Button1.Enabled);
            }
        }

        [Fact]
        public void J15_DownloadConvertsAtHighQualityToThePath()
        {
            // The old text content means a bit rate can only be read once the download has
            // replaced it with real audio.
            string mp3 = Path.Combine(Videos.Scratch, "high.mp3");
            string m4a = Path.Combine(Videos.Scratch, "high.m4a");
            File.WriteAllText(mp3, "an older file");
            using (Ui ui = new Ui())
            using (subform3 form = Open(ui))
            {
                Assert.Equal("Status: Download complete!", ui.Download(form.TextBox1, form.TextBox2, form.Button1, form.Labelstat, Videos.Short, mp3));
                // The check is repeated because conversion may still be running after the status
                // reads complete. 320000 is the bit rate expected for the high setting.
                Assert.True(ui.Until(() => Videos.BitRate(mp3) == "320000"));
                // A successful download is expected to store its target path in the url setting.
                Assert.Equal(mp3, MySettingsProperty.Settings.url);
                Assert.Empty(ui.Messages);

                // Broken's file is found but ffmpeg can't read it. This ends in the ffmpeg error
                // status and one message box, which may open only after the status has changed,
                // hence the wait.
                Assert.Equal("Status: ERROR with ffmpeg.exe!", ui.Download(form.TextBox1, form.TextBox2, form.Button1, form.Labelstat, Videos.Broken, mp3));
                Assert.True(ui.Until(() => ui.Messages.Count == 1));
                // Gone's file is listed but can't be read, which ends in the failed status.
                Assert.Equal("Status: Download failed!", ui.Download(form.TextBox1, form.TextBox2, form.Button1, form.Labelstat, Videos.Gone, mp3));
                // For an .m4a target, only the file's existence is checked, with no bit rate.
                Assert.Equal("Status: Download complete!", ui.Download(form.TextBox1, form.TextBox2, form.Button1, form.Labelstat, Videos.Short, m4a));
                Assert.True(File.Exists(m4a));
            }
        }

        [Fact]
        public void J16_SaveDialogPutsTheChosenFileIntoThePathBox()
        {
            // The file need not exist; the Ui timer types this path into the save dialog and
            // confirms it.
            string mp3 = Path.Combine(Videos.Scratch, "chosen-list.mp3");
            using (Ui ui = new Ui { FileToOpen = mp3 })
            using (subform3 form = Open(ui))
            {
                form.Button2.PerformClick();
                Assert.Equal(mp3, form.TextBox2.Text);
            }
        }

        [Fact]
        public void J17_ListDownloadsEveryLinkFromTheFirstAndReportsTheOnesThatFail()
        {
            // One link per line: two good links, plus one unknown, one unreadable and one broken
            // link.
            string list = Path.Combine(Videos.Scratch, "YouTubeList.txt");
            string[] links = { Videos.Short, Videos.Unknown, Videos.Gone, Videos.Broken, Videos.Second };
            File.WriteAllLines(list, links);
            using (Ui ui = new Ui { FileToOpen = list })
            using (subform3 form = Open(ui))
            {
                // The click opens a file dialog that Ui answers with the list. By the time
                // PerformClick returns, the list box is expected to hold every line in file order.
                form.Button3.PerformClick();
                Assert.Equal(links, form.ListBox1.Items.Cast<string>());
                // Four message boxes are expected. The first names the unknown link, and the
                // fourth names the output folder between double quotes.
                Assert.Equal(4, ui.Messages.Count);
                Assert.StartsWith("Error with \"" + Videos.Unknown + "\"", ui.Messages[0]);
                // Splitting on the double quote puts the text inside the first pair of quotes at
                // index 1.
                string folder = ui.Messages[3].Split('"')[1];
                // The folder name is relative, so File and Directory calls resolve it against the
                // working directory.
                Assert.StartsWith("List-", folder);
                // Only the two good links leave files. The second is expected at 224000, a
                // different rate from the single download's high setting, and waiting covers
                // conversion still running.
                Assert.True(ui.Until(() => Directory.GetFiles(folder).Length == 2 && Videos.BitRate(Path.Combine(folder, "Second Song.mp3")) == "224000"));
                Assert.True(File.Exists(Path.Combine(folder, "Test Song.mp3")));
                // Removing the folder keeps later runs from counting stale files.
                Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void J18_FileSavesWhatTheLinkServesOrShowsTheServersError()
        {
            // Port 0 lets the system pick a free port. The listener is stopped at once so
            // HttpListener can take that same port.
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            string site = "http://127.0.0.1:" + ((IPEndPoint)free.LocalEndpoint).Port + "/";
            free.Stop();
            HttpListener server = new HttpListener();
            server.Prefixes.Add(site);
            server.Start();
            // Serves requests on a pool thread while the listener runs. Only /file.mp3 gets a
            // body; any other path gets 404 with no body.
            Task.Run(() =>
            {
                while (server.IsListening)
                {
                    HttpListenerContext context = server.GetContext();
                    byte[] body = Encoding.UTF8.GetBytes("served file");
                    if (context.Request.Url.AbsolutePath == "/file.mp3")
                    {
                        context.Response.OutputStream.Write(body, 0, body.Length);
                    }
                    else
                    {
                        context.Response.StatusCode = 404;
                    }
                    context.Response.Close();
                }
            });
            string saved = Path.Combine(Videos.Scratch, "file.mp3");
            try
            {
                using (Ui ui = new Ui { TextToEnter = site + "file.mp3", FileToOpen = saved })
                using (subform3 form = Open(ui))
                {
                    // PerformClick does nothing unless the button can be selected, which needs it
                    // visible.
                    form.Button4.Visible = true;
                    // The click asks for a link in an input box and a save path in a file dialog;
                    // Ui answers both from TextToEnter and FileToOpen.
                    form.Button4.PerformClick();
                    Assert.Equal("Status: Download success!", form.Labelstat.Text);
                    Assert.Equal("served file", File.ReadAllText(saved));

                    ui.TextToEnter = site + "missing.mp3";
                    ui.FileToOpen = Path.Combine(Videos.Scratch, "missing.mp3");
                    form.Button4.PerformClick();
                    Assert.StartsWith("Status: ", form.Labelstat.Text);
                    // The server's 404 is expected to appear in the status text.
                    Assert.Contains("404", form.Labelstat.Text);
                }
            }
            finally
            {
                // Closing the listener ends the serving loop, since IsListening turns false.
                server.Close();
            }
        }
    }
}

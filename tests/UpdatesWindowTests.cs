/*
 * Checks the updates window subform2: its count of the five files beside the executable, and its
 * download action with no network. Open shows the default instance and waits up to 20 seconds for
 * the count to appear in Label2. If it never does, the label text is put into the failure message.
 */
using System.IO;
using System.Windows.Forms;
using ProLoad.My;
using Xunit;

namespace ProLoad.Tests
{
    public class UpdatesWindowTests
    {
        private const string AllFound = "Status: 5 of 5 Files available. Perfect!";

        private static subform2 Open(Ui ui)
        {
            subform2 form = MyProject.Forms.subform2;
            form.Show();
            Assert.True(ui.Until(() => form.Label2.Text.Contains(" of 5 Files"), 20), form.Label2.Text);
            return form;
        }

        [Fact]
        public void J10_FileCheckCountsTheFilesBesideTheExe()
        {
            using (Ui ui = new Ui())
            using (subform2 form = Open(ui))
            {
                Assert.Equal(AllFound, form.Label2.Text);
                ui.Pump(300);
                Assert.Empty(ui.Messages);
            }

            // Renaming the library beside the executable makes it missing for the second window.
            // finally moves it back so later tests still find it.
            string library = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "UpdateLibary 2_0.dll");
            File.Move(library, library + ".hidden");
            try
            {
                using (Ui ui = new Ui())
                using (subform2 form = Open(ui))
                {
                    // The count drops to 4 while the rest of the text stays the same, and a
                    // "Missing File(s)!" box is expected as well.
                    Assert.Equal("Status: 4 of 5 Files available. Perfect!", form.Label2.Text);
                    Assert.True(ui.Until(() => ui.Messages.Contains("Missing File(s)!"), 10));
                }
            }
            finally
            {
                File.Move(library + ".hidden", library);
            }
        }

        [Fact]
        public void J11_DownloadWithoutTheWebShowsItsErrorKeepsTheLibraryAndTheCheckResult()
        {
            using (Ui ui = new Ui())
            using (subform2 form = Open(ui))
            {
                form.Button5.PerformClick();
                // Without a network, the status is expected to settle on this text. Pumping again
                // and rechecking shows that it stays, with one message box, and that libvideo.dll
                // is kept.
                Assert.True(ui.Until(() => form.Label2.Text == "Status: You already have the latest version", 30), form.Label2.Text);
                ui.Pump(500);
                Assert.Equal("Status: You already have the latest version", form.Label2.Text);
                Assert.Single(ui.Messages);
                Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "libvideo.dll")));
            }
        }
    }
}

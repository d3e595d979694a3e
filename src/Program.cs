using System;
using System.Windows.Forms;

namespace ProLoad
{
    internal static class Program
    {
        [STAThread]
        private static void Main()
        {
            Application.Run(new Form1());
            // As Visual Basic's application framework does, keep the settings on exit.
            My.MySettingsProperty.Settings.Save();
        }
    }
}

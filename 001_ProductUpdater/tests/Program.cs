using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Product_Updater.Tests
{
    /// <summary>
    /// The process the tests start, so that ProjectData.EndApp ends it and not the test runner.
    /// With arguments it runs tbProdUp's own Main with them and reports on standard output what the
    /// program shows: each message box, the window's title and status, and, after "--update", the
    /// status once Update has run. With none, it is the update file that the program downloads and
    /// runs: it writes the file named by UPDATE_RAN.
    /// </summary>
    public static class Program
    {
        [STAThread]
        public static void Main(string[] args)
        {
            if (args.Length == 0)
            {
                File.WriteAllText(Environment.GetEnvironmentVariable("UPDATE_RAN"), "ran");
                return;
            }
            RunProgram(args);
        }

        // Kept out of Main, so that the update file runs where tbProdUp.exe is not
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static void RunProgram(string[] args)
        {
            bool update = args[0] == "--update";
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                {
                    if (form is frmMain main && main.Visible && main.Tag == null)
                    {
                        main.Tag = "seen";
                        Console.WriteLine("WINDOW " + main.Text + "|" + main.lblStatus.Text);
                        // Clicked after this tick, so that the message boxes it opens are answered by later ones
                        main.BeginInvoke(new Action(() =>
                        {
                            if (update)
                            {
                                main.butUpdate.PerformClick();
                                Console.WriteLine("STATUS " + main.lblStatus.Text.Replace("\r\n", " "));
                            }
                            main.Close();
                        }));
                    }
                    else if (form.Modal && form.Visible)
                    {
                        var text = form.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                        Console.WriteLine("MESSAGE " + form.Text + ": " + text?.GetValue(form));
                        form.Close();
                    }
                }
            };
            timer.Start();
            My.MyApplication.Main(update ? args.Skip(1).ToArray() : args);
            Console.WriteLine("END");
        }
    }
}

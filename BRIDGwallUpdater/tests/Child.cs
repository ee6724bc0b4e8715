// The updater in a child process, since its success path ends the process. With no arguments
// this file stands in for the downloaded BRIDGwall.exe and only records that it ran.
using System;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

internal static class Child
{
    [STAThread]
    private static int Main(string[] args)
    {
        if (args.Length == 0)
        {
            File.WriteAllText("ran.txt", "BRIDGwall.exe ran");
            return 0;
        }
        return RunUpdater(args[0], args[1]);
    }

    // Starts the updater through its own Main, prints its status, clicks the button the mode
    // names, and prints any message box, ending with exit code 2 after one.
    [MethodImpl(MethodImplOptions.NoInlining)]
    private static int RunUpdater(string mode, string url)
    {
        BRIDGwallUpdater.My.MySettingsProperty.Settings["UpdateUrl"] = url;
        bool clicked = false;
        Application.Idle += (s, e) =>
        {
            var form = Application.OpenForms.OfType<BRIDGwallUpdater.BRIDGwallUpdater>().FirstOrDefault();
            if (clicked || form == null || !form.Visible) return;
            clicked = true;
            Console.WriteLine("Status: " + form.lbStatus.Text);
            (mode == "update" ? form.cmdUpdate : form.cmdCancel).PerformClick();
        };
        var timer = new Timer { Interval = 50 };
        timer.Tick += (s, e) =>
        {
            foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToList())
            {
                Console.WriteLine("Message: " + box.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(box));
                Console.Out.Flush();
                Environment.Exit(2);
            }
        };
        timer.Start();
        BRIDGwallUpdater.My.MyProject.Main(new string[0]);
        return 1;
    }
}

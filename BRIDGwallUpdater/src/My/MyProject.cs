// What the VB application framework gave the updater before it was converted to C#:
// My.MyProject.Application (its main form is the BRIDGwallUpdater form), My.MySettingsProperty
// and the Main that runs the application.
using System;
using Microsoft.VisualBasic.ApplicationServices;

namespace BRIDGwallUpdater.My
{
    internal static class MyProject
    {
        private static MyApplication application;

        internal static MyApplication Application
        {
            get { return application ?? (application = new MyApplication()); }
        }

        [STAThread]
        internal static void Main(string[] args)
        {
            Application.Run(args);
        }
    }

    internal sealed class MyApplication : WindowsFormsApplicationBase
    {
        public MyApplication()
        {
            IsSingleInstance = false;
            EnableVisualStyles = true;
            SaveMySettingsOnExit = true;
            ShutdownStyle = ShutdownMode.AfterMainFormCloses;
        }

        protected override void OnCreateMainForm()
        {
            MainForm = new global::BRIDGwallUpdater.BRIDGwallUpdater();
        }
    }

    internal static class MySettingsProperty
    {
        internal static MySettings Settings
        {
            get { return MySettings.Default; }
        }
    }
}

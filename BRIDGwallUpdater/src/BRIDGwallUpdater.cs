/*
 * A form that downloads a fresh BRIDGwall.exe from the URL in the UpdateUrl setting, starts it and
 * ends the updater. Load shows a prompt. The Update click starts an asynchronous WebClient
 * download and disables the button. Progress events move the bar and record received bytes in
 * MyBytes. The completion handler then either launches the new file and exits, or re-enables
 * Update and reports failure.
 */
using System;
using System.IO;
using System.Diagnostics;
using System.Net;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace BRIDGwallUpdater
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
    public class BRIDGwallUpdater : Form
    {

        /// <summary>
        /// Stays 0 until a progress event reports bytes, so completion can reject a download that
        /// delivered nothing.
        /// </summary>
        public long MyBytes; // for downloader

        public BRIDGwallUpdater()
        {
            Load += BRIDGwallUpdate_Load;
            MyBytes = 0L;
            InitializeComponent();
        }

        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(BRIDGwallUpdater));
            cmdCancel = new Button();
            cmdCancel.Click += cmdCancel_Click;
            cmdUpdate = new Button();
            cmdUpdate.Click += cmdUpdate_Click;
            lbStatus = new Label();
            lbProgress = new Label();
            ProgressBar1 = new ProgressBar();
            SuspendLayout();
            // 
            // cmdCancel
            // 
            cmdCancel.Location = new Point(316, 121);
            cmdCancel.Name = "cmdCancel";
            cmdCancel.Size = new Size(75, 23);
            cmdCancel.TabIndex = 0;
            cmdCancel.Text = "Cancel";
            cmdCancel.UseVisualStyleBackColor = true;
            // 
            // cmdUpdate
            // 
            cmdUpdate.Location = new Point(221, 121);
            cmdUpdate.Name = "cmdUpdate";
            cmdUpdate.Size = new Size(75, 23);
            cmdUpdate.TabIndex = 1;
            cmdUpdate.Text = "Update";
            cmdUpdate.UseVisualStyleBackColor = true;
            // 
            // lbStatus
            // 
            lbStatus.Location = new Point(20, 16);
            lbStatus.Name = "lbStatus";
            lbStatus.Size = new Size(370, 59);
            lbStatus.TabIndex = 2;
            // 
            // lbProgress
            // 
            lbProgress.BackColor = Color.Transparent;
            lbProgress.Cursor = Cursors.Default;
            lbProgress.Font = new Font("Arial", 9.75F);
            lbProgress.ForeColor = SystemColors.ControlText;
            lbProgress.Location = new Point(13, 90);
            lbProgress.Margin = new Padding(4, 0, 4, 0);
            lbProgress.Name = "lbProgress";
            lbProgress.RightToLeft = RightToLeft.No;
            lbProgress.Size = new Size(124, 17);
            lbProgress.TabIndex = 591;
            lbProgress.Text = "Download Progress:";
            lbProgress.TextAlign = ContentAlignment.TopRight;
            lbProgress.Visible = false;
            // 
            // ProgressBar1
            // 
            ProgressBar1.Location = new Point(144, 84);
            ProgressBar1.Name = "ProgressBar1";
            ProgressBar1.Size = new Size(247, 23);
            ProgressBar1.TabIndex = 590;
            ProgressBar1.Visible = false;




            AutoScaleDimensions = new SizeF(6.0F, 13.0F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(403, 156);
            Controls.Add(lbProgress);
            Controls.Add(ProgressBar1);
            Controls.Add(lbStatus);
            Controls.Add(cmdUpdate);
            Controls.Add(cmdCancel);
            Icon = (Icon)resources.GetObject("$this.Icon");
            Name = "BRIDGwallUpdater";
            Text = "BRIDGwallUpdater V1.0.0.1";
            ResumeLayout(false);
        }

        internal virtual Button cmdCancel { get; set; }

        internal virtual Button cmdUpdate { get; set; }

        internal virtual Label lbStatus { get; set; }

        public virtual Label lbProgress { get; set; }

        internal virtual ProgressBar ProgressBar1 { get; set; }

        private void BRIDGwallUpdate_Load(object sender, EventArgs e)
        {
            Show();
            BringToFront();
            lbStatus.Text = "Click Update to Download New Version of BRIDGwall.exe";
        }

        // download new BRIDGwall executable from server
        private void cmdUpdate_Click(object sender, EventArgs e)
        {
            WebClient Client = new WebClient();
            // Handlers are attached before the download starts, so no progress or completion event
            // is missed.
            Client.DownloadProgressChanged += new DownloadProgressChangedEventHandler(Client_ProgressChanged);
            Client.DownloadFileCompleted += new AsyncCompletedEventHandler(Client_DownloadCompleted);
            ProgressBar1.Visible = true;
            lbProgress.Visible = true;
            // A malformed setting makes new Uri throw here, before the bar is used or the button
            // is disabled.
            var Url = My.MySettingsProperty.Settings.UpdateUrl;
            Client.Headers.Add("User-Agent", "Mozilla/4.0 (compatible; MSIE 8.0)");
            // The relative path resolves against the current working directory, and the download
            // replaces any file already there.
            Client.DownloadFileAsync(new Uri(Url), "BRIDGwall.exe");
            cmdUpdate.Enabled = false; // one download at a time; a failed one enables it again
        }

        // get file transfer in progress
        private void Client_ProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            double dReceived = e.BytesReceived;
            double dTotal = e.TotalBytesToReceive;
            // When the total length is unknown, dTotal is 0 and this gives a meaningless value,
            // which the check below keeps off the bar; e.g. 512 of 2048 bytes gives 25.
            double dPercentage = (dReceived / dTotal) * 100;
            MyBytes = e.BytesReceived; // track that we are receiving a file
            Cursor.Current = Cursors.WaitCursor;
            if (dTotal > 0)
            {
                // The cast truncates, so 99.9 shows as 99.
                ProgressBar1.Value = (int)dPercentage;
            }
        }

        // get download complted status
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        private void Client_DownloadCompleted(object sender, AsyncCompletedEventArgs e)
        {
            string sMsg = "";
            Cursor.Current = Cursors.Default;
            ProgressBar1.Visible = false;
            lbProgress.Visible = false;
            // Success needs no error, no cancellation and at least one byte reported; anything
            // else falls to the failure branch.
            if (e.Error == null && !e.Cancelled && MyBytes > 0L)
            {
                if (Environment.OSVersion.Platform == PlatformID.Unix)
                {
                    chmod("BRIDGwall.exe", 0x1ED); // rwxr-xr-x: Mono starts only a file marked executable
                }
                // Launched by the same relative name, so it finds the file only while the working
                // directory is unchanged since the download.
                Interaction.Shell(@"BRIDGwall.exe", AppWinStyle.NormalFocus);
                Close();
                // EndApp exits the process, so the message box below is reached only on the
                // failure path.
                Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
            }
            else
            {
                cmdUpdate.Enabled = true;
                sMsg = "File NOT Downloaded";
                sMsg = sMsg + "\rcheck internet connection or call support (555-0100)";
            }

            Interaction.MsgBox(sMsg, MsgBoxStyle.Information, "BRIDGwallUpdater");

        }

        /// <summary>
        /// Bound only when first called, which happens only under the Unix check above.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("libc")]
        private static extern int chmod(string path, uint mode);

        // exit button
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        private void cmdCancel_Click(object sender, EventArgs e)
        {
            // Ends the process at once, including while a download is still running.
            Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
        }
    }
}

/*
 * Runs a small updater window that takes three command-line switches: the update file name, its
 * web folder and the application name. The Update button then chains four steps: a connection
 * check, a download of the file and its signature into the user's local application-data folder, a
 * signature check against a certificate beside the program, and a run of the downloaded file. Each
 * step returns a bool, and a false ends the chain with a message and re-enables the button for a
 * retry. The strings set in Load and the signature bytes set by downloadUpdate are shared by the
 * later steps.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;

namespace Product_Updater
{
    public partial class frmMain
    {
        /// <summary>
        /// Folder address for the update; Load makes sure it ends in a slash so the file name can
        /// be appended directly.
        /// </summary>
        private string sUpdateFileWebLocation;
        private string sUpdateFileName;
        private string sAppName;
        /// <summary>
        /// Set by downloadUpdate and read only by installUpdate, which the click handler calls only
        /// after a successful download.
        /// </summary>
        private byte[] bUpdateSignature;

        public frmMain()
        {
            this.Load += frmMain_Load;
            // Starting the fields empty lets the Length checks in Load reject any switch that was
            // not given.
            sUpdateFileWebLocation = "";
            sUpdateFileName = "";
            sAppName = "";
            InitializeComponent();
        }

        private void butCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void butUpdate_Click(object sender, EventArgs e)
        {
            // The button stays disabled after a successful update and is re-enabled on each
            // failure branch, so a finished update cannot be started twice.
            butUpdate.Enabled = false;
            lblStatus.Text = "Connecting to Download Site ...";
            // Refresh repaints the label at once, because the network and install steps below run
            // on the UI thread and block message handling until they return.
            this.Refresh();
            if (internetConnectionValid())
            {
                lblStatus.Text = "Downloading Updates ...";
                this.Refresh();
                if (downloadUpdate())
                {
                    lblStatus.Text = "Installing Updates ...";
                    this.Refresh();
                    // The form is minimised while WaitForExit blocks, then restored whether the
                    // install succeeded or failed.
                    WindowState = FormWindowState.Minimized;
                    if (installUpdate())
                    {
                        lblStatus.Text = "Application Updating is Completed,\r\nPlease Restart your Application ...";
                    }
                    else
                    {
                        lblStatus.Text = "Application Update Failed,\r\nPlease Try Again Later ...";
                        butUpdate.Enabled = true;
                    }
                    WindowState = FormWindowState.Normal;
                    // After any install attempt the Cancel button reads Close; its handler closes
                    // the form either way.
                    butCancel.Text = "Close";
                }
                else
                {
                    lblStatus.Text = "Download Failed,\r\nPlease Try Again Later ...";
                    butUpdate.Enabled = true;
                }
            }
            else
            {
                lblStatus.Text = "Unable to Connect to Download Site,\r\nPlease Check your Connection,\r\nor Try Again Later ...";
                butUpdate.Enabled = true;
            }
        }

        private void frmMain_Load(object sender, EventArgs e)
        {
            foreach (string strArg in My.MyProject.Application.CommandLineArgs)
            {
                // Arguments shorter than three characters are compared whole, so they never match
                // a switch and the Substring calls below cannot throw. For example, "/f=setup.exe"
                // gives the prefix "/f=" and the value "setup.exe". A repeated switch keeps its
                // last value, and unknown arguments are ignored.
                string strWork = strArg.Length >= 3 ? strArg.Substring(0, 3) : strArg;
                if (strWork == "/f=")
                {
                    sUpdateFileName = strArg.Substring(3, strArg.Length - 3);
                }
                else if (strWork == "/l=")
                {
                    sUpdateFileWebLocation = strArg.Substring(3, strArg.Length - 3);
                }
                else if (strWork == "/n=")
                {
                    sAppName = strArg.Substring(3, strArg.Length - 3);
                }
            }
            // All three switches must be non-empty. A missing one shows an error and ends the
            // application before the form can be used.
            if (sUpdateFileName.Length > 0)
            {
                if (sUpdateFileWebLocation.Length > 0)
                {
                    if (sAppName.Length > 0)
                    {
                        // For example, a location ending in "updates" becomes "updates/", so
                        // appending "setup.exe" forms a valid file address.
                        if (!sUpdateFileWebLocation.EndsWith("/"))
                        {
                            sUpdateFileWebLocation = sUpdateFileWebLocation + "/";
                        }
                        Text = " " + sAppName + " Updater";
                        lblStatus.Text = "Ready to Update ...";
                    }
                    else
                    {
                        Microsoft.VisualBasic.Interaction.MsgBox("Invalid Parramter List", Microsoft.VisualBasic.MsgBoxStyle.Critical, "Application Updater");
                        Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
                    }
                }
                else
                {
                    Microsoft.VisualBasic.Interaction.MsgBox("Invalid Parramter List", Microsoft.VisualBasic.MsgBoxStyle.Critical, "Application Updater");
                    Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
                }
            }
            else
            {
                Microsoft.VisualBasic.Interaction.MsgBox("Invalid Parramter List", Microsoft.VisualBasic.MsgBoxStyle.Critical, "Application Updater");
                Microsoft.VisualBasic.CompilerServices.ProjectData.EndApp();
            }
        }

        private bool internetConnectionValid()
        {
            // Any response from the fixed site counts as a working connection. A failure in
            // GetResponse returns false silently, while a failure building the request shows its
            // message first.
            bool internetConnectionValidRet = default;
            try
            {
                System.Net.WebResponse myResp;
                var myUri = new Uri("http://www.melravan.com/");
                System.Net.WebRequest myReq = System.Net.WebRequest.Create(myUri);
                myResp = null;
                try
                {
                    myResp = myReq.GetResponse();
                    myResp.Close();
                    myReq = null;
                    internetConnectionValidRet = true;
                }
                catch (Exception)
                {
                    if (myResp != null)
                    {
                        myResp.Close();
                    }
                    myReq = null;
                    internetConnectionValidRet = false;
                }
            }
            catch (Exception ex)
            {
                Microsoft.VisualBasic.Interaction.MsgBox(ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Critical, "Application Update");
                internetConnectionValidRet = false;
            }

            return internetConnectionValidRet;
        }

        private bool downloadUpdate()
        {
            bool downloadUpdateRet = default;
            try
            {
                // A copy left by an earlier run is deleted first, so the download writes a fresh
                // file to the same path that installUpdate later reads and runs.
                if (File.Exists(Application.LocalUserAppDataPath + @"\" + sUpdateFileName))
                    File.Delete(Application.LocalUserAppDataPath + @"\" + sUpdateFileName);
                My.MyProject.Computer.Network.DownloadFile(sUpdateFileWebLocation + sUpdateFileName, Application.LocalUserAppDataPath + @"\" + sUpdateFileName);
                // The update's detached signature (FILE.sig), checked by installUpdate before the file is run
                using (var web = new System.Net.WebClient()) { bUpdateSignature = web.DownloadData(sUpdateFileWebLocation + sUpdateFileName + ".sig"); }
                // If either download throws, the message is shown and false is returned, so the
                // click handler never reaches installUpdate.
                downloadUpdateRet = true;
            }
            catch (Exception ex)
            {
                Microsoft.VisualBasic.Interaction.MsgBox(ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Critical, "Application Update");
                downloadUpdateRet = false;
            }

            return downloadUpdateRet;
        }

        private bool installUpdate()
        {
            bool installUpdateRet = default;
            try
            {
                // Only an update signed with the key of the publisher's certificate beside this program is run
                var publisher = new X509Certificate2(File.ReadAllBytes(Application.StartupPath + @"\publisher.cer"));
                // The whole file is hashed with SHA-256 and checked against the PKCS#1 v1.5
                // signature. A mismatch, or a missing certificate file, throws into the catch
                // below, which reports it and returns false without running anything.
                if (!publisher.GetRSAPublicKey().VerifyData(File.ReadAllBytes(Application.LocalUserAppDataPath + @"\" + sUpdateFileName), bUpdateSignature, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
                    throw new CryptographicException("The update is not signed by the publisher.");
                using (Process procUpdate = new Process())
                {
                    procUpdate.StartInfo.FileName = Application.LocalUserAppDataPath + @"\" + sUpdateFileName;
                    // The file runs with no arguments, and this method blocks until it exits. Its
                    // exit code is not read, so any exit counts as success.
                    procUpdate.StartInfo.Arguments = "";
                    procUpdate.StartInfo.CreateNoWindow = true;
                    procUpdate.Start();
                    procUpdate.WaitForExit();
                }
                installUpdateRet = true;
            }
            catch (Exception ex)
            {
                Microsoft.VisualBasic.Interaction.MsgBox(ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Critical, "Application Update");
                installUpdateRet = false;
            }

            return installUpdateRet;
        }
    }
}

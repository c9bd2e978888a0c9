/*
 * Tests the updater end to end by running it as a separate mono process and checking the lines
 * that Program.cs prints for each window, message box and status. Each test instance gets its own
 * temporary folder and puts update files in its files subfolder, each with a .sig file signed by
 * the test publisher's key. A Python stub site serves that folder and is handed to the program as
 * its http_proxy. Call StartSite before RunUpdater, because RunUpdater needs the port that
 * StartSite returns. Dispose stops the site afterwards.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using Xunit;

namespace Product_Updater.Tests
{
    public class UpdaterTests : IDisposable
    {
        /// <summary>
        /// xUnit makes a new instance for each test, so every test gets a fresh folder named by a
        /// new GUID.
        /// </summary>
        readonly string folder = Path.Combine(Path.GetTempPath(), "upd" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Null until StartSite runs. The U1 test never starts a site, so Dispose must check for
        /// null.
        /// </summary>
        Process site;

        public UpdaterTests()
        {
            // The tests put update files and their signatures here and ask for them under the
            // /files path of the download address.
            Directory.CreateDirectory(Path.Combine(folder, "files"));
            // The program trusts the certificate beside it: the test publisher's
            File.WriteAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "publisher.cer"), Publisher.Export(X509ContentType.Cert));
        }

        /// <summary>
        /// Static, so the pfx file is read once for all tests. Its private key signs the update
        /// files, and its public certificate is exported for the program.
        /// </summary>
        static readonly X509Certificate2 Publisher = new X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "publisher.pfx"), "", X509KeyStorageFlags.Exportable);

        /// <summary>The test publisher's signature of a file in the site's files folder</summary>
        byte[] Signature(string file)
        {
            // Signs the whole file with SHA-256 and PKCS#1 v1.5 padding. The tests write the
            // result to the file's name plus ".sig".
            return Publisher.GetRSAPrivateKey().SignData(File.ReadAllBytes(Path.Combine(folder, "files", file)), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
        }

        public void Dispose()
        {
            if (site != null && !site.HasExited) site.Kill();
        }

        /// <summary>Starts the stand-in site from stubs/ on the test folder and gives its port</summary>
        int StartSite()
        {
            string stubs = AppDomain.CurrentDomain.BaseDirectory;
            while (!Directory.Exists(Path.Combine(stubs, "stubs"))) stubs = Path.GetDirectoryName(stubs);
            var start = new ProcessStartInfo("python3", "\"" + Path.Combine(stubs, "stubs", "update-site.py") + "\" \"" + folder + "\"")
            { UseShellExecute = false, RedirectStandardOutput = true };
            site = Process.Start(start);
            // The site's first output line is its port. ReadLine blocks until the site prints it,
            // so the port is known before the program runs.
            return int.Parse(site.StandardOutput.ReadLine());
        }

        static int ClosedPort()
        {
            // Port 0 makes the system pick a free port. Stopping the listener leaves nothing on
            // that port, so a proxy set to it refuses connections.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        /// <summary>Runs the program through Program.cs, with the site as its proxy, and gives what it showed</summary>
        string[] RunUpdater(int port, string arguments)
        {
            var start = new ProcessStartInfo("mono", "\"" + typeof(Program).Assembly.Location + "\" " + arguments)
            { UseShellExecute = false, RedirectStandardOutput = true };
            // Sends the program's web requests for updates.example through the local stub site.
            start.EnvironmentVariables["http_proxy"] = "http://127.0.0.1:" + port;
            start.EnvironmentVariables["XDG_DATA_HOME"] = folder;
            // Program.Main writes this file when it runs with no arguments, so its presence shows
            // that the downloaded update was executed.
            start.EnvironmentVariables["UPDATE_RAN"] = Path.Combine(folder, "ran.txt");
            using (var program = Process.Start(start))
            {
                // The output is read to its end before waiting, so the child process cannot block
                // on a full pipe. The test then allows it up to 60000 ms to exit.
                string output = program.StandardOutput.ReadToEnd();
                Assert.True(program.WaitForExit(60000));
                // Dropping empty entries keeps the final newline from adding an empty last line.
                return output.Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
            }
        }

        [Fact]
        public void U2_UpdateDownloadsAndRunsTheFile()
        {
            // The test assembly itself serves as the update, so running it with no arguments
            // writes ran.txt.
            File.Copy(typeof(Program).Assembly.Location, Path.Combine(folder, "files", "setup.exe"));
            File.WriteAllBytes(Path.Combine(folder, "files", "setup.exe.sig"), Signature("setup.exe"));
            string[] shown = RunUpdater(StartSite(), "--update /f=setup.exe /l=http://updates.example/files /n=\"My Travels\"");
            Assert.Equal(new[] {
                "WINDOW  My Travels Updater|Ready to Update ...",
                "STATUS Application Updating is Completed, Please Restart your Application ...",
                "END" }, shown);
            Assert.True(File.Exists(Path.Combine(folder, "ran.txt")));
        }

        [Fact]
        public void U2_FailuresAreShownInTheStatus()
        {
            File.WriteAllText(Path.Combine(folder, "files", "notes.sh"), "#!/bin/sh\n");
            File.WriteAllBytes(Path.Combine(folder, "files", "notes.sh.sig"), Signature("notes.sh"));
            File.Copy(typeof(Program).Assembly.Location, Path.Combine(folder, "files", "setup.exe"));
            // This file holds notes.sh's signature, so it does not match setup.exe's bytes.
            File.WriteAllBytes(Path.Combine(folder, "files", "setup.exe.sig"), Signature("notes.sh"));
            int port = StartSite();
            Assert.Equal("STATUS Download Failed, Please Try Again Later ...",
                RunUpdater(port, "--update /f=missing.exe /l=http://updates.example/files /n=App")[2]);
            Assert.Equal("STATUS Application Update Failed, Please Try Again Later ...",
                RunUpdater(port, "--update /f=notes.sh /l=http://updates.example/files /n=App")[2]);
            // An update whose signature is not its own is not run
            Assert.Equal(new[] { "MESSAGE Application Update: The update is not signed by the publisher.", "STATUS Application Update Failed, Please Try Again Later ..." },
                RunUpdater(port, "--update /f=setup.exe /l=http://updates.example/files /n=App").Skip(1).Take(2));
            // notes.sh cannot write ran.txt, so its absence shows that the wrongly signed
            // setup.exe never ran.
            Assert.False(File.Exists(Path.Combine(folder, "ran.txt")));
            // With the closed port as the proxy, the connection is refused before any file is
            // fetched.
            Assert.Equal("STATUS Unable to Connect to Download Site, Please Check your Connection, or Try Again Later ...",
                RunUpdater(ClosedPort(), "--update /f=setup.exe /l=http://updates.example/files /n=App")[1]);
        }

        [Fact]
        public void U1_AMissingArgumentEndsTheProgram()
        {
            // The /n argument is missing. No download is ever reached, so a closed port is enough.
            string[] shown = RunUpdater(ClosedPort(), "/f=setup.exe /l=http://updates.example/files");
            Assert.Contains("MESSAGE Application Updater: Invalid Parramter List", shown);
            // END is missing because the process ends inside Main before RunProgram can print it.
            Assert.DoesNotContain("END", shown);
        }
    }
}

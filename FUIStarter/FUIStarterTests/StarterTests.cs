/*
 * Builds a throwaway install of FUIStarter in the temp folder, with a shell script as LAUNCHER.SWF
 * that appends a line to launcher-starts each time it runs, and then runs the starter under mono
 * twice. The first run must copy default_settings.xml to settings.xml, start one FUIServer that
 * answers on port 13000, and take at least six seconds. The second run, with settings.xml edited
 * and that server still up, must leave both alone and return sooner. Both runs must start the
 * launcher.
 */
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using Xunit;

namespace FUIStarterTests
{
    public class StarterTests
    {
        // An install folder of its own, with FUIStarter, FUIServer and what they load, the shipped
        // default settings, and a LAUNCHER.SWF that notes each start.
        static string Install()
        {
            string sFolder = Path.Combine(Path.GetTempPath(), "fuistarter-install");
            // Removing an earlier install makes sure settings.xml and launcher-starts are absent,
            // as the first-run checks need.
            if (Directory.Exists(sFolder)) Directory.Delete(sFolder, true);
            Directory.CreateDirectory(sFolder);
            foreach (string sFile in new[] { "FUIStarter.exe", "FUIServer.exe", "ToolHelp.dll", "WMPLib.dll", "WindowsMobile.dll", "libCoreDll.so", "default_settings.xml" })
                File.Copy(Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, sFile), Path.Combine(sFolder, sFile));
            File.WriteAllText(Path.Combine(sFolder, "LAUNCHER.SWF"), "#!/bin/sh\necho started >> '" + Path.Combine(sFolder, "launcher-starts") + "'\n");
            // The script needs the execute bit to run as a program.
            Process.Start("chmod", "+x " + Path.Combine(sFolder, "LAUNCHER.SWF")).WaitForExit();
            return sFolder;
        }

        // How long FUIStarter ran, in seconds.
        static double RunStarter(string sFolder)
        {
            var oInfo = new ProcessStartInfo("mono", "FUIStarter.exe") { WorkingDirectory = sFolder, UseShellExecute = false };
            var oClock = Stopwatch.StartNew();
            using (Process oStarter = Process.Start(oInfo))
                Assert.True(oStarter.WaitForExit(60000));
            return oClock.Elapsed.TotalSeconds;
        }

        // The ids of the FUIServer processes that run from the folder.
        static string Servers(string sFolder)
        {
            // With -f, pgrep matches the whole command line, so only servers from this folder
            // count. It prints one id per line, so two servers would fail the single-number match.
            var oInfo = new ProcessStartInfo("pgrep", "-f " + sFolder + "/FUIServer.exe") { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process oPgrep = Process.Start(oInfo))
                return oPgrep.StandardOutput.ReadToEnd().Trim();
        }

        static string ServerReply(string sPath)
        {
            using (var oClient = new TcpClient("127.0.0.1", 13000))
            {
                var oStream = oClient.GetStream();
                byte[] bRequest = System.Text.Encoding.ASCII.GetBytes("GET /" + sPath + " HTTP/1.0\r\n\r\n");
                oStream.Write(bRequest, 0, bRequest.Length);
                // Reads headers and body until the server closes the connection, which HTTP/1.0
                // allows.
                return new StreamReader(oStream).ReadToEnd();
            }
        }

        [Fact]
        public void FirstRunCopiesTheDefaultsAndStartsTheServerOnlyWhenNoneRuns()
        {
            string sFolder = Install();
            string sSettings = Path.Combine(sFolder, "settings.xml");
            try
            {
                // FUIStarter waits 6 seconds after starting the server.
                Assert.InRange(RunStarter(sFolder), 6, 60);
                Assert.Equal(File.ReadAllText(Path.Combine(sFolder, "default_settings.xml")), File.ReadAllText(sSettings));
                string sServer = Servers(sFolder);
                Assert.Matches("^[0-9]+$", sServer);
                // The body after the blank line that ends the headers must be the default
                // LAUNCHERBG value.
                Assert.EndsWith("\r\n\r\nBLANK.PNG", ServerReply("getconfig~LAUNCHERBG"));
                Assert.Equal(new[] { "started" }, File.ReadAllLines(Path.Combine(sFolder, "launcher-starts")));

                File.WriteAllText(sSettings, "<configuration><appSettings /></configuration>");
                // Finishing under six seconds shows the starter skipped its post-start wait.
                Assert.InRange(RunStarter(sFolder), 0, 6);
                Assert.Equal("<configuration><appSettings /></configuration>", File.ReadAllText(sSettings));
                Assert.Equal(sServer, Servers(sFolder));
                // The launcher runs on every start, so each run adds one line.
                Assert.Equal(2, File.ReadAllLines(Path.Combine(sFolder, "launcher-starts")).Length);
            }
            finally
            {
                // Runs even when an assertion fails, so no server is left running.
                Process.Start("pkill", "-f " + sFolder + "/FUIServer.exe").WaitForExit();
            }
        }
    }
}

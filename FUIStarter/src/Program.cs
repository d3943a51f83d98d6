using System;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Diagnostics;
using ToolHelp;

namespace FUIStarter
{
    class Program
    {
        /// <summary>
        /// Returns the folder of the running assembly, always ending in a backslash so file names
        /// can be appended directly.
        /// </summary>
        public static string GetAppPath()
        {
            string strAppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()[0].FullyQualifiedName);
            if (strAppPath.EndsWith("\\") == false)
            {
                strAppPath = strAppPath + "\\";
            }
            return strAppPath;
        }


        /// <summary>
        /// Fuilauncher application will check if settings.xml exists.  If it does not exist, 
        /// the application will attempt to copy the default_settings.xml to the settings.xml.
        /// The application will check for an instance of FUIServer.  If it does not exist, the
        /// application will run fuiserver.exe to start fuiserver.  A delay is set to allow the 
        /// window to appear.  Once fuiserver.exe has run, the fuilauncher will attempt to 
        /// run the "launcher.swf" file to begin the rest of the fui application.
        /// </summary>
        /// <param name="args"></param>
        static void Main(string[] args)
        {
            
            // check if settings file is present   
            string strFile = GetAppPath() + "settings.xml";
            string strDefault = GetAppPath() + "default_settings.xml";

            if (!File.Exists(strFile))
            {
                // Throws if default_settings.xml is missing; nothing catches it, so startup stops
                // before the server is checked.
                File.Copy(strDefault, strFile);
            }


            // check if fuiserver.exe is running
            bool FoundRunningInstance = false;
            //  iterate the list of running processes and detect duplicated names
            bool BailOut = false;
            bool bContinue = true;
            // Up to 10 attempts with a 2 second pause after each failure, so about 20 seconds
            // before giving up on the process list.
            for (int i = 0; i < 10; i++)
            {
                try
                {
                    ToolHelp.Process[] aProcs = ToolHelp.Process.GetProcesses();
                    for (int j = 0; j <= aProcs.GetUpperBound(0); j++)
                    {
                        string RunningProcessName;
                        RunningProcessName = aProcs[j].ProcessName.ToUpper();
                        // Names are upper-cased first, so the match ignores case, but it expects
                        // the name to include the ".EXE" extension.
                        if (RunningProcessName == "FUISERVER.EXE")
                        {
                            FoundRunningInstance = true;
                        }
                    }
                    // Setting i to 10 ends the retry loop after the first successful scan; BailOut
                    // records that a full process list was read.
                    i = 10;
                    BailOut = true;
                }
                catch (Exception E)
                {
                    Thread.Sleep(2000);
                }
            }
            // If every attempt failed, FoundRunningInstance stays false and the server is started
            // anyway, possibly as a second copy.
            if (!BailOut)
            {
                MessageBox.Show("FUIStarter timed out trying to retrieve the process list.  the system will attempt to continue the startup sequence.");
            }

            // start fuiserver
            if (!FoundRunningInstance)
            {
                try
                {
                    // run fuiserver.exe
                    // Mono runs FUIServer.exe from the folder its path names, so the path takes this system's separator.
                    System.Diagnostics.Process.Start((GetAppPath() + "FUIServer.exe").Replace('\\', Path.DirectorySeparatorChar), "");
                    Cursor.Current = Cursors.WaitCursor; // change cursor to a "wait" icon
                    // Fixed wait instead of checking readiness; the launcher opens after 6 seconds
                    // whether or not the server is up.
                    Thread.Sleep(6000); // allow 6 seconds for process to run
                    Cursor.Current = Cursors.Default; // restore cursor
                }
                catch (System.Exception oEX)
                {
                    System.Windows.Forms.MessageBox.Show("Unable to start the FUISERVER.EXE.  Error code :" + oEX.Message);
                }
            }

            // time to run launcher.swf
            if (bContinue)
            {
                // Runs even if the server failed to start, since bContinue is never set to false.
                try
                {
                    // run launcher.swf
                    System.Diagnostics.Process.Start(GetAppPath() + "LAUNCHER.SWF", "");
                }
                catch (System.Exception oEX)
                {
                    System.Windows.Forms.MessageBox.Show("Unable to start LAUNCHER.SWF.  Error code : " + oEX.Message);
                }
            }
        }
    }
}

// Stand-in for the phone's process list library (ToolHelp): the processes of this machine, each
// named by its program's file name. Mono names a managed program after its assembly when it was
// started as "mono", but "mono-sgen" when another Mono program started it; the program is then
// the .exe on its command line.
using System;
using System.IO;
using System.Linq;

namespace ToolHelp
{
    public class Process
    {
        public string ProcessName { get; private set; }

        public static Process[] GetProcesses()
        {
            return System.Diagnostics.Process.GetProcesses()
                .Select(p => new Process { ProcessName = ProgramName(p) })
                .ToArray();
        }

        static string ProgramName(System.Diagnostics.Process oProcess)
        {
            if (!oProcess.ProcessName.StartsWith("mono")) return oProcess.ProcessName + ".exe";
            try
            {
                string sProgram = File.ReadAllText("/proc/" + oProcess.Id + "/cmdline").Split('\0')
                    .FirstOrDefault(s => s.EndsWith(".exe", StringComparison.OrdinalIgnoreCase));
                if (sProgram != null) return Path.GetFileName(sProgram);
            }
            catch (IOException)
            {
                // The process has ended.
            }
            return oProcess.ProcessName + ".exe";
        }
    }
}

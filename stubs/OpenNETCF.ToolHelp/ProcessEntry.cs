// Stand-in for the OpenNETCF.ToolHelp library: the device's process list. Here the device's
// processes are this machine's processes.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;

namespace OpenNETCF.ToolHelp
{
    public class ProcessEntry
    {
        private readonly Process process;

        private ProcessEntry(Process process)
        {
            this.process = process;
            ExeFile = ExeFileOf(process);
        }

        // A snapshot of the processes running now; one that ends while it is taken is left out.
        public static ProcessEntry[] GetProcesses()
        {
            var entries = new List<ProcessEntry>();
            foreach (Process process in Process.GetProcesses())
            {
                try
                {
                    entries.Add(new ProcessEntry(process));
                }
                catch (Exception e) when (e is IOException || e is InvalidOperationException)
                {
                }
            }
            return entries.ToArray();
        }

        public string ExeFile { get; }

        // For a program run by Mono the process name is mono's, so the program's own .exe name is
        // taken from the process's command line.
        private static string ExeFileOf(Process process)
        {
            string[] commandLine = File.ReadAllText("/proc/" + process.Id + "/cmdline").Split('\0');
            string program = commandLine.Skip(1).FirstOrDefault(a => a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase));
            if (Path.GetFileName(commandLine[0]).StartsWith("mono") && program != null)
            {
                return Path.GetFileName(program.Replace('\\', '/'));
            }
            return process.ProcessName;
        }

        public void Kill()
        {
            process.Kill();
        }
    }
}

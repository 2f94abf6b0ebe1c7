using Microsoft.Win32;
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Xunit;

namespace StartRemoteControl.Tests
{
    public class MainTests
    {
        private static readonly string BinDirectory = AppDomain.CurrentDomain.BaseDirectory;

        private static Process[] RunningClients()
        {
            return Process.GetProcesses().Where(p =>
            {
                try
                {
                    return File.ReadAllText("/proc/" + p.Id + "/cmdline").Contains("RemoteDisplay-WM.exe");
                }
                catch (IOException)
                {
                    return false;
                }
            }).ToArray();
        }

        [Fact]
        public void RemoteControlDevice_StopsTheRunningClientAndStartsANewOneForTheHost()
        {
            Process oldClient = Process.Start(Path.Combine(BinDirectory, "RemoteDisplay-WM.exe"));
            string sErr = "";

            bool success = Main.RemoteControlDevice("MYHOST", ref sErr);

            Assert.True(success, sErr);
            Process newClient = RunningClients().Single();
            newClient.Kill();
            Assert.True(oldClient.WaitForExit(5000));
            Assert.NotEqual(oldClient.Id, newClient.Id);
            Assert.Equal("MYHOST", Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\CERDISP", "HostName", null));
        }

        [Fact]
        public void Run_WithoutTheClientBesideIt_PrintsTheErrorAndUsage()
        {
            string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Directory.CreateDirectory(folder);
            foreach (string file in new[] { "StartRemoteControl.exe", "OpenNETCF.ToolHelp.dll" })
            {
                File.Copy(Path.Combine(BinDirectory, file), Path.Combine(folder, file));
            }
            var start = new ProcessStartInfo("mono", "StartRemoteControl.exe MYHOST")
            {
                WorkingDirectory = folder,
                UseShellExecute = false,
                RedirectStandardOutput = true
            };

            string output = Process.Start(start).StandardOutput.ReadToEnd();

            Assert.Equal("Can't find " + folder + @"\RemoteDisplay-WM.exe" + Environment.NewLine
                + "Usage: StartRemoteControl.exe [HOSTNAME]" + Environment.NewLine, output);
            Directory.Delete(folder, true);
        }
    }
}

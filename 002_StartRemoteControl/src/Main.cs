using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using OpenNETCF.ToolHelp;
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Threading;
namespace StartRemoteControl
{
    [StandardModule]
    internal sealed class Main
    {
        public static void Run(string[] args)
        {
            string sErr = "";
            // Host name used when no argument is given.
            string sHostName = "PPP_PEER";
            if (args.Length > 0)
            {
                sHostName = args[0];
            }
            if (!RemoteControlDevice(sHostName, ref sErr))
            {
                Console.WriteLine(sErr);
                ShowUsage();
            }
            else
            {
                Console.WriteLine("Success Connecting to: '" + sHostName + "'");
            }
        }

        private static void ShowUsage()
        {
            Console.WriteLine("Usage: StartRemoteControl.exe [HOSTNAME]");
        }

        public static bool RemoteControlDevice(string sHostName, ref string sErr)
        {
            ProcessEntry[] processes;
            bool bSuccess = false;
            try
            {
                processes = ProcessEntry.GetProcesses();
                int index = 0;
                while (index < processes.Length)
                {
                    ProcessEntry entry = processes[index];
                    // The name is matched case-insensitively anywhere in the executable name, so
                    // any running client is stopped before the host name is rewritten.
                    if (entry.ExeFile.ToLower().IndexOf("remotedisplay") >= 0 || entry.ExeFile.ToLower().IndexOf("cerdisp") >= 0)
                    {
                        entry.Kill();
                    }
                    index++;
                }
                RegistryKey localMachine = Registry.LocalMachine;
                RegistryKey subKey = localMachine.OpenSubKey(@"SOFTWARE\CERDISP");
                // On a first run the key does not exist, so it is created and then reopened to get
                // a handle.
                if (subKey == null)
                {
                    localMachine.CreateSubKey(@"SOFTWARE\CERDISP");
                    subKey = localMachine.OpenSubKey(@"SOFTWARE\CERDISP");
                }
                if (subKey == null)
                {
                    sErr = "Error opening key to set IP";
                }
                else
                {
                    Registry.SetValue(subKey.ToString(), "HostName", sHostName, RegistryValueKind.String);
                }
                // The client executable is expected in the same folder as this tool.
                string fileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + @"\RemoteDisplay-WM.exe";
                if (!System.IO.File.Exists(fileName))
                {
                    sErr = "Can't find " + fileName;
                    // The result is still false here, so Run prints this error followed by the
                    // usage line.
                    return bSuccess;
                }
                Process.Start(fileName, "");
                // One second gives the started client time to come up before the keystrokes below
                // are sent.
                Thread.Sleep(1000);
                modSendkeys.SendChar(13);
                Thread.Sleep(100);
                modSendkeys.SendChar(37);
                Thread.Sleep(100);
                modSendkeys.SendChar(13);
                Thread.Sleep(100);
                modSendkeys.SendChar(13);
                Thread.Sleep(100);
                // Success is reported only after the process start and every keystroke have run
                // without throwing.
                bSuccess = true;
            }
            catch (Exception exception)
            {
                // Any exception is turned into its message in sErr, and false is returned.
                sErr = exception.Message;
            }
            return bSuccess;
        }
    }
}

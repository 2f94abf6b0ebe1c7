using Microsoft.VisualBasic;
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
            string str2 = "PPP_PEER";
            if (args.Length > 0)
            {
                str2 = args[0];
            }
            sErr = "";
            if (!RemoteControlDevice(str2, ref sErr))
            {
                Console.WriteLine(sErr);
                ShowUsage();
            }
            else
            {
                Console.WriteLine("Success Connecting to: '" + str2 + "'");
            }
        }

        private static void ShowUsage()
        {
            Console.WriteLine("Usage: StartRemoteControl.exe [HOSTNAME]");
        }

        public static bool RemoteControlDevice(string sHostName, ref string sErr)
        {
            ProcessEntry[] processes;
            bool flag = false;
            try
            {
                processes = ProcessEntry.GetProcesses();
                int index = 0;
                // The upper bound is inclusive. An empty process list gives -1, so the loop body
                // never runs.
                int num3 = processes.Length - 1;
                while (index <= num3)
                {
                    ProcessEntry entry = processes[index];
                    // The name is matched case-insensitively anywhere in the executable name, so
                    // any running client is stopped before the host name is rewritten.
                    if (entry.ExeFile.ToLower().IndexOf("remotedisplay") >= 0 || entry.ExeFile.ToLower().IndexOf("cerdisp") >= 0)
                    {
                        entry.Kill();
                    }
                    checked { index++; }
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
                string[] textArray1 = new string[] { Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location).ToString(), @"\".Replace(@"\\", @"\") };
                // The client executable is expected in the same folder as this tool.
                string fileName = string.Concat(textArray1) + "RemoteDisplay-WM.exe";
                if (!System.IO.File.Exists(fileName))
                {
                    sErr = "Can't find " + fileName;
                    // The flag is still false here, so Run prints this error followed by the usage
                    // line.
                    return flag;
                }
                Process.Start(fileName, "");
                // One second gives the started client time to come up before the keystrokes below
                // are sent.
                Thread.Sleep(0x3e8);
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
                flag = true;
            }
            catch (Exception exception1)
            {
                // Any exception is turned into its message in sErr, and false is returned.
                ProjectData.SetProjectError(exception1);
                Exception exception = exception1;
                sErr = exception.Message;
                ProjectData.ClearProjectError();
            }
            return flag;
        }
    }
}

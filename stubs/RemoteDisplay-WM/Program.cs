// Stand-in for the device's remote display client, RemoteDisplay-WM.exe. It reads the host that
// StartRemoteControl wrote, says which host it would show the device's screen on, and stays
// running until it is ended.
using Microsoft.Win32;
using System;
using System.Threading;

namespace RemoteDisplay
{
    internal static class Program
    {
        private static void Main()
        {
            // It connects once StartRemoteControl has pressed its keys (about 1.4 s). Mono's registry
            // reaches the disk, where this process reads it, when the writing process ends.
            Thread.Sleep(3000);
            object host = Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\CERDISP", "HostName", null);
            Console.WriteLine("Remote display client: showing this device on host '" + host + "'");
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

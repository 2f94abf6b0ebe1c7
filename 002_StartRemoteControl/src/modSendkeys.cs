using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.InteropServices;
namespace StartRemoteControl
{
    [StandardModule]
    internal sealed class modSendkeys
    {
        private const uint KEYEVENTF_KEYUP = 2;

        [DllImport("coredll.dll")]
        private static extern void keybd_event(byte bVk, byte bScan, uint dwFlags, uint dwExtraInfo);

        // Presses and releases one virtual key on the device.
        public static void SendChar(byte key)
        {
            keybd_event(key, 0, 0, 0);
            keybd_event(key, 0, KEYEVENTF_KEYUP, 0);
        }
    }
}

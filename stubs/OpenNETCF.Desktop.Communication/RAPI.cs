// Stand-in for the OpenNETCF.Desktop.Communication library (RAPI, the PC's link to a cradled
// Windows Mobile device) and for the device itself. The device is the folder named by the
// environment variable RAPI_DEVICE_ROOT: a device path such as \Temp\a.exe is <folder>/Temp/a.exe.
// Unset, or no such folder: no device is present.
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace OpenNETCF.Desktop.Communication
{
    public enum DeviceCaps
    {
        HORZRES = 8,
        VERTRES = 10
    }

    public struct STORE_INFORMATION
    {
        public long dwStoreSize;
        public long dwFreeSize;
    }

    public struct SYSTEM_POWER_STATUS_EX
    {
        public byte ACLineStatus;
        public byte BatteryLifePercent;
    }

    public class RAPI
    {
        // The copy's chunk size in bytes.
        public enum EFileCopyBufferSize
        {
        }

        private bool connected;

        public event Action RAPIConnected;
        public event Action RAPIDisconnected;
        public event Action<long> RAPICopyFileProgress;

        public EFileCopyBufferSize FileCopyBufferSize { get; set; } = (EFileCopyBufferSize)4096;

        private static string DeviceRoot
        {
            get { return Environment.GetEnvironmentVariable("RAPI_DEVICE_ROOT"); }
        }

        // When the device goes away while connected, the link drops.
        public bool DevicePresent
        {
            get
            {
                bool present = !string.IsNullOrEmpty(DeviceRoot) && Directory.Exists(DeviceRoot);
                if (!present && connected)
                {
                    connected = false;
                    RAPIDisconnected?.Invoke();
                }
                return present;
            }
        }

        public bool Connected
        {
            get { return DevicePresent && connected; }
        }

        public void Connect()
        {
            if (!DevicePresent)
            {
                throw new IOException("No device is present");
            }
            if (!connected)
            {
                connected = true;
                RAPIConnected?.Invoke();
            }
        }

        // A doubled backslash means the same as one.
        private static string DevicePath(string path)
        {
            string[] parts = path.Split(new[] { '\\' }, StringSplitOptions.RemoveEmptyEntries);
            return Path.Combine(new[] { DeviceRoot }.Concat(parts).ToArray());
        }

        public int GetDeviceCapabilities(DeviceCaps cap)
        {
            var screen = Screen.PrimaryScreen.Bounds;
            return cap == DeviceCaps.HORZRES ? screen.Width : screen.Height;
        }

        // The device's storage is the drive that holds the device folder.
        public void GetDeviceStoreInformation(ref STORE_INFORMATION info)
        {
            string root = Path.GetFullPath(DeviceRoot);
            DriveInfo drive = DriveInfo.GetDrives()
                .Where(d => root.StartsWith(d.Name, StringComparison.Ordinal))
                .OrderByDescending(d => d.Name.Length)
                .First();
            info.dwStoreSize = drive.TotalSize;
            info.dwFreeSize = drive.AvailableFreeSpace;
        }

        // The device's power status has no source here: mains power, battery unknown.
        public void GetDeviceSystemPowerStatus(ref SYSTEM_POWER_STATUS_EX status)
        {
            status.ACLineStatus = 1;
            status.BatteryLifePercent = 255;
        }

        public void CopyFileToDevice(string localFileName, string remoteFileName, bool overwrite)
        {
            byte[] buffer = new byte[(int)FileCopyBufferSize];
            long copied = 0;
            using (FileStream source = File.OpenRead(localFileName))
            using (FileStream target = new FileStream(DevicePath(remoteFileName), overwrite ? FileMode.Create : FileMode.CreateNew))
            {
                int read;
                while ((read = source.Read(buffer, 0, buffer.Length)) > 0)
                {
                    target.Write(buffer, 0, read);
                    copied += read;
                    if (copied < source.Length) RAPICopyFileProgress?.Invoke(copied);
                }
            }
            // Progress comes after each chunk and, as the copy ends, once with the whole length,
            // an empty file's included.
            RAPICopyFileProgress?.Invoke(copied);
        }

        public void CreateDeviceDirectory(string path)
        {
            Directory.CreateDirectory(DevicePath(path));
        }

        public bool DeviceFileExists(string remoteFileName)
        {
            return File.Exists(DevicePath(remoteFileName));
        }

        public void CreateProcess(string applicationName, string commandLine)
        {
            Process.Start(DevicePath(applicationName), commandLine);
        }
    }
}

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.Runtime.InteropServices;
using System.Text;

namespace HelperLibrary
{
    /// <summary>
    /// Identifiers of this machine's processor, system disk and network card. With firstOnly the
    /// first one found is returned, otherwise all of them joined.
    /// </summary>
    public static class HardwareInfo
    {
        private static bool IsUnix
        {
            get { return Environment.OSVersion.Platform == PlatformID.Unix || Environment.OSVersion.Platform == PlatformID.MacOSX; }
        }

        /// <summary>
        /// The processor's vendor, family, model and stepping (Linux: /proc/cpuinfo; Windows: the
        /// processor identifier the system reports).
        /// </summary>
        public static string GetCPUID(bool firstOnly)
        {
            List<string> ids = new List<string>();
            if (IsUnix && File.Exists("/proc/cpuinfo"))
            {
                Dictionary<string, string> cpu = new Dictionary<string, string>();
                foreach (string line in File.ReadAllLines("/proc/cpuinfo").Concat(new[] { "" }))
                {
                    int colon = line.IndexOf(':');
                    if (colon > 0)
                    {
                        cpu[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
                        continue;
                    }
                    if (cpu.Count == 0)
                        continue;
                    string id = string.Join("-", new[] { "vendor_id", "cpu family", "model", "stepping" }
                        .Where(cpu.ContainsKey).Select(k => cpu[k]));
                    if (id.Length > 0 && !ids.Contains(id))
                        ids.Add(id);
                    cpu.Clear();
                }
            }
            else
            {
                string id = Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER");
                if (!string.IsNullOrEmpty(id))
                    ids.Add(id);
            }
            return Join(ids, firstOnly);
        }

        /// <summary>
        /// The serial of the disk (Linux: the names under /dev/disk/by-id, which hold model and
        /// serial; Windows: the volume serial of the system drive).
        /// </summary>
        public static string GetHardDiskSerial(bool firstOnly)
        {
            List<string> ids = new List<string>();
            if (IsUnix)
            {
                if (Directory.Exists("/dev/disk/by-id"))
                {
                    ids.AddRange(Directory.GetFileSystemEntries("/dev/disk/by-id")
                        .Select(Path.GetFileName)
                        .Where(n => !n.Contains("-part"))
                        .OrderBy(n => n, StringComparer.Ordinal));
                }
            }
            else
            {
                string root = Path.GetPathRoot(Environment.SystemDirectory);
                uint serial, maxLength, flags;
                if (GetVolumeInformation(root, null, 0, out serial, out maxLength, out flags, null, 0))
                    ids.Add(serial.ToString("X8"));
            }
            return Join(ids, firstOnly);
        }

        /// <summary>
        /// The physical address of the network cards in the given state, loopback left out.
        /// </summary>
        public static string GetMacAddress(bool firstOnly, OperationalStatus status)
        {
            List<string> ids = NetworkInterface.GetAllNetworkInterfaces()
                .Where(n => n.OperationalStatus == status && n.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                .Select(n => n.GetPhysicalAddress().ToString())
                .Where(a => a.Length > 0)
                .ToList();
            return Join(ids, firstOnly);
        }

        private static string Join(List<string> ids, bool firstOnly)
        {
            if (ids.Count == 0)
                return string.Empty;
            return firstOnly ? ids[0] : string.Join(",", ids);
        }

        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern bool GetVolumeInformation(string rootPathName, StringBuilder volumeNameBuffer, int volumeNameSize,
            out uint volumeSerialNumber, out uint maximumComponentLength, out uint fileSystemFlags,
            StringBuilder fileSystemNameBuffer, int nFileSystemNameSize);
    }
}

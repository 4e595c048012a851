// Stands in for the "winmgmts:" moniker of VB's GetObject (WMI scripting): the VB compiler binds this
// module's GetObject before Microsoft.VisualBasic.Interaction.GetObject. Answers for this machine only.
using System;
using System.Linq;
using System.Management;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using Microsoft.VisualBasic.CompilerServices;

namespace T1DocWriter
{
    [StandardModule]
    public sealed class WmiMoniker
    {
        // "winmgmts:{impersonationLevel=impersonate}!\\server\root\cimv2"
        public static object GetObject(string pathName)
        {
            new ManagementScope(pathName.Substring(pathName.IndexOf('!') + 1), null).Connect();
            return new WmiServices();
        }

        public sealed class WmiServices
        {
            public object ExecQuery(string query)
            {
                if (ThisMachine.QueriedClass(query) != "win32_networkadapterconfiguration") throw new NotSupportedException(query);
                return NetworkInterface.GetAllNetworkInterfaces()
                    .Where(i => i.OperationalStatus == OperationalStatus.Up && i.NetworkInterfaceType != NetworkInterfaceType.Loopback)
                    .Select(i => i.GetIPProperties().UnicastAddresses.Select(u => u.Address).OrderBy(a => a.AddressFamily != AddressFamily.InterNetwork).Select(a => a.ToString()).ToArray())
                    .Where(ips => ips.Length > 0)
                    .Select(ips => new NetworkAdapterConfiguration { IPAddress = ips }).ToArray();
            }
        }

        public sealed class NetworkAdapterConfiguration
        {
            public string[] IPAddress { get; set; }
        }
    }
}

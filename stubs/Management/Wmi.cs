// Stands in for System.Management (WMI): answers Win32_OperatingSystem, Win32_ComputerSystem and
// Win32_Processor for this machine from /etc/os-release, /proc and /sys; any other server refuses.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ConnectionOptions { }

    public class ObjectQuery
    {
        public ObjectQuery(string query) { QueryString = query; }
        public string QueryString { get; }
    }

    public class ManagementScope
    {
        readonly string path;
        public ManagementScope(string path, ConnectionOptions options) { this.path = path; }

        // "\\server\root\cimv2": only this machine lets us in.
        public void Connect()
        {
            var m = Regex.Match(path, @"^\\\\([^\\]*)");
            if (m.Success && !ThisMachine.IsNamed(m.Groups[1].Value))
                throw new UnauthorizedAccessException("Access is denied. (Exception from HRESULT: 0x80070005 (E_ACCESSDENIED))");
        }
    }

    public class ManagementObject
    {
        readonly Dictionary<string, object> props = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        internal ManagementObject(params object[] nameValues)
        {
            for (int i = 0; i < nameValues.Length; i += 2) props[(string)nameValues[i]] = nameValues[i + 1];
        }
        public object this[string propertyName] => props[propertyName];
    }

    public class ManagementObjectCollection : List<ManagementObject> { }

    public class ManagementObjectSearcher
    {
        readonly ManagementScope scope;
        readonly ObjectQuery query;
        public ManagementObjectSearcher(ManagementScope scope, ObjectQuery query) { this.scope = scope; this.query = query; }

        public ManagementObjectCollection Get()
        {
            scope.Connect();
            var r = new ManagementObjectCollection();
            string cls = ThisMachine.QueriedClass(query.QueryString);
            if (cls == "win32_operatingsystem")
            {
                string os = File.ReadLines("/etc/os-release").Where(l => l.StartsWith("PRETTY_NAME=")).Select(l => l.Substring(12).Trim('"')).FirstOrDefault();
                ulong kb = ulong.Parse(Regex.Match(File.ReadAllText("/proc/meminfo"), @"MemTotal:\s*(\d+)").Groups[1].Value);
                r.Add(new ManagementObject("Caption", os, "CSDVersion", null, "TotalVisibleMemorySize", kb));
            }
            else if (cls == "win32_computersystem")
                r.Add(new ManagementObject("Manufacturer", Dmi("sys_vendor"), "Model", Dmi("product_name"), "NumberOfLogicalProcessors", (uint)Environment.ProcessorCount));
            else if (cls == "win32_processor")
            {
                // One object per socket ("physical id"), named by its "model name".
                var cpus = new SortedDictionary<string, string>();
                string id = "0", model = null;
                foreach (var l in File.ReadLines("/proc/cpuinfo").Concat(new[] { "" }))
                {
                    var kv = l.Split(new[] { ':' }, 2);
                    if (kv.Length < 2) { if (model != null) cpus[id] = model; id = "0"; model = null; }
                    else if (kv[0].Trim() == "physical id") id = kv[1].Trim();
                    else if (kv[0].Trim() == "model name") model = kv[1].Trim();
                }
                if (cpus.Count == 0) cpus["0"] = "";
                foreach (var name in cpus.Values) r.Add(new ManagementObject("Name", name));
            }
            else throw new NotSupportedException("Invalid class " + cls);
            return r;
        }

        static string Dmi(string file)
        {
            try { return File.ReadAllText("/sys/class/dmi/id/" + file).Trim(); } catch (Exception) { return null; }
        }
    }

    static class ThisMachine
    {
        public static bool IsNamed(string name) =>
            new[] { "localhost", Environment.MachineName, Dns.GetHostName() }.Any(n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            || IPAddress.TryParse(name, out var a) && HasAddress(a);

        public static bool HasAddress(IPAddress a) =>
            IPAddress.IsLoopback(a) || NetworkInterface.GetAllNetworkInterfaces().Any(i => i.GetIPProperties().UnicastAddresses.Any(u => u.Address.Equals(a)));

        public static string QueriedClass(string query) => Regex.Match(query, @"\bfrom\s+(\w+)", RegexOptions.IgnoreCase).Groups[1].Value.ToLowerInvariant();
    }
}

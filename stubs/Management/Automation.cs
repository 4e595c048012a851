// Stands in for System.Management.Automation (PowerShell): runs "Test-Connection -ComputerName X -Quiet"
// as a real reachability check of X from this machine.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Management.Automation.Runspaces;

namespace System.Management.Automation.Runspaces
{
    public sealed class Command
    {
        public Command(string command) { CommandText = command; }
        public string CommandText { get; }
        internal readonly Dictionary<string, object> Parameters = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
    }
}

namespace System.Management.Automation
{
    public sealed class PSObject
    {
        readonly object value;
        public PSObject(object obj) { value = obj; }
        public override string ToString() => value.ToString();
    }

    public sealed class PSCommand
    {
        internal readonly List<Command> Commands = new List<Command>();
        public PSCommand AddCommand(string command) { Commands.Add(new Command(command)); return this; }
        public PSCommand AddParameter(string parameterName, object value) { Commands.Last().Parameters[parameterName] = value; return this; }
        public PSCommand AddParameter(string parameterName) => AddParameter(parameterName, true);
    }

    public sealed class PowerShell : IDisposable
    {
        public static PowerShell Create() => new PowerShell();
        public PSCommand Commands { get; set; } = new PSCommand();
        public void Dispose() { }

        public Collection<PSObject> Invoke()
        {
            var r = new Collection<PSObject>();
            foreach (var c in Commands.Commands)
            {
                if (!string.Equals(c.CommandText, "Test-Connection", StringComparison.OrdinalIgnoreCase) || !c.Parameters.ContainsKey("Quiet"))
                    throw new NotSupportedException(c.CommandText);
                r.Add(new PSObject(Reachable((string)c.Parameters["ComputerName"])));
            }
            return r;
        }

        static bool Reachable(string name)
        {
            IPAddress[] addresses;
            try { addresses = Dns.GetHostAddresses(name); } catch (SocketException) { return false; }
            foreach (var a in addresses)
            {
                if (ThisMachine.HasAddress(a)) return true;
                try
                {
                    for (int i = 0; i < 4; i++) if (new Ping().Send(a, 1000).Status == IPStatus.Success) return true;
                }
                catch (InvalidOperationException) { } // Mono's Ping needs root or a ping tool: no answer
            }
            return false;
        }
    }
}

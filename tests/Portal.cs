using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;

namespace Backend.Tests
{
    // The Portals stand-in, started for one test on a free loopback port with a data folder of its own.
    public sealed class Portal : IDisposable
    {
        public readonly string Data = Path.Combine(Path.GetTempPath(), "portal-" + Guid.NewGuid().ToString("N"));
        public readonly int Port;
        readonly Process process;

        public Portal()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            Port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            process = Process.Start(new ProcessStartInfo("mono", $"Portals.exe {Port} {Data}")
            {
                WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, UseShellExecute = false, RedirectStandardOutput = true
            });
            process.StandardOutput.ReadLine();
        }

        // A file of the data folder; its folder is made when missing.
        public string File(params string[] parts)
        {
            var path = Path.Combine(new[] { Data }.Concat(parts).ToArray());
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            return path;
        }

        public void Dispose()
        {
            process.Kill();
            process.WaitForExit();
            if (Directory.Exists(Data)) Directory.Delete(Data, true);
        }
    }
}

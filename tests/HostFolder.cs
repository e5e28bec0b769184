using System;
using System.Diagnostics;
using System.IO;
using System.Linq;

namespace Backend.Tests
{
    // A copy of the host example's folder (Host.exe, the plug-ins, its config and DB, the EQComms
    // layout) with its settings pointed at the given stand-in; Run starts Host.exe there, with a
    // registry of its own.
    public sealed class HostFolder : IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "host-" + Guid.NewGuid().ToString("N"));

        public HostFolder(Portal portal)
        {
            var root = AppDomain.CurrentDomain.BaseDirectory;
            while (!System.IO.File.Exists(Path.Combine(root, "Backend.sln"))) root = Path.GetDirectoryName(root.TrimEnd('/'));
            var built = Path.Combine(root, "examples", "Host", "bin", "Debug", "net48");
            foreach (var dir in Directory.GetDirectories(built, "*", SearchOption.AllDirectories))
                Directory.CreateDirectory(dir.Replace(built, Folder));
            foreach (var file in Directory.GetFiles(built).Concat(Directory.GetFiles(Path.Combine(built, "DB"))))
                System.IO.File.Copy(file, file.Replace(built, Folder));
            var config = Path.Combine(Folder, "Host.exe.config");
            System.IO.File.WriteAllText(config, System.IO.File.ReadAllText(config).Replace("127.0.0.1:8731", "127.0.0.1:" + portal.Port));
        }

        // A file of the host's folder; its folder is made when missing.
        public string File(params string[] parts)
        {
            var path = Path.Combine(new[] { Folder }.Concat(parts).ToArray());
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            return path;
        }

        // What Host.exe prints for: ProgId Method [argument ...] [+ Method ...]
        public string Run(params string[] args)
        {
            var start = new ProcessStartInfo("mono", "Host.exe " + string.Join(" ", args.Select(a => "\"" + a.Replace("\"", "\\\"") + "\"")))
            {
                WorkingDirectory = Folder, UseShellExecute = false, RedirectStandardOutput = true
            };
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            start.EnvironmentVariables["MONO_REGISTRY_PATH"] = Path.Combine(Folder, "registry");
            using (var host = Process.Start(start))
            {
                // A message box would wait for a click: a run that hangs is ended after two minutes.
                var output = host.StandardOutput.ReadToEndAsync();
                if (!host.WaitForExit(120000)) host.Kill();
                return output.Result;
            }
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }
    }
}

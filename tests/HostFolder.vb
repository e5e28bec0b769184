Imports System.Diagnostics
Imports System.IO

Namespace Global.Backend.Tests
    ''' <summary>
    ''' A copy of the host example's folder (Host.exe, the plug-ins, its config and DB, the EQComms
    ''' layout) with its settings pointed at the given stand-in; Run starts Host.exe there.
    ''' </summary>
    Partial Public NotInheritable Class HostFolder
        Implements IDisposable

        Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "host-" & Guid.NewGuid().ToString("N"))
        ''' <summary>The locale Host.exe runs in (LC_ALL), when not the machine's.</summary>
        Public Locale As String
        Private ReadOnly _root As String

        Public Sub New(portal As Portal)
            _root = AppDomain.CurrentDomain.BaseDirectory
            While Not IO.File.Exists(Path.Combine(_root, "Backend.sln"))
                _root = Path.GetDirectoryName(_root.TrimEnd("/"c))
            End While
            Dim built = Path.Combine(_root, "examples", "Host", "bin", "Debug", "net48")
            For Each subFolder In Directory.GetDirectories(built, "*", SearchOption.AllDirectories)
                Directory.CreateDirectory(subFolder.Replace(built, Folder))
            Next
            For Each name In Directory.GetFiles(built).Concat(Directory.GetFiles(Path.Combine(built, "DB")))
                IO.File.Copy(name, name.Replace(built, Folder))
            Next
            Dim config = Path.Combine(Folder, "Host.exe.config")
            IO.File.WriteAllText(config, IO.File.ReadAllText(config).Replace("127.0.0.1:8731", "127.0.0.1:" & portal.Port))
        End Sub

        ''' <summary>A file of the host's folder; its folder is made when missing.</summary>
        Public Function File(ParamArray parts As String()) As String
            Dim target = Path.Combine({Folder}.Concat(parts).ToArray())
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            Return target
        End Function

        ''' <summary>What Host.exe prints for: ProgId Method [argument ...] [+ Method ...]</summary>
        Public Function Run(ParamArray args As String()) As String
            Dim start As New ProcessStartInfo("mono", "Host.exe " & String.Join(" ", args.Select(Function(a) """" & a.Replace("""", "\""") & """"))) With {
                .WorkingDirectory = Folder, .UseShellExecute = False, .RedirectStandardOutput = True}
            start.EnvironmentVariables("MONO_IOMAP") = "all"
            If Locale IsNot Nothing Then start.EnvironmentVariables("LC_ALL") = Locale
            Using host = Process.Start(start)
                ' A message box would wait for a click: a run that hangs is ended after two minutes.
                Dim output = host.StandardOutput.ReadToEndAsync()
                If Not host.WaitForExit(120000) Then host.Kill()
                Return output.Result
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Directory.Delete(Folder, True)
        End Sub
    End Class
End Namespace

Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Namespace Global.Backend.Tests
    ''' <summary>
    ''' The Portals stand-in, started for one test on a free loopback port with a data folder of its own.
    ''' </summary>
    Public NotInheritable Class Portal
        Implements IDisposable

        Public ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "portal-" & Guid.NewGuid().ToString("N"))
        Public ReadOnly Port As Integer
        Private ReadOnly _process As Process

        Public Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            Dim start As New ProcessStartInfo("mono", "Portals.exe " & Port & " " & Data) With {
                .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False, .RedirectStandardOutput = True}
            _process = Process.Start(start)
            _process.StandardOutput.ReadLine()
        End Sub

        ''' <summary>A file of the data folder; its folder is made when missing.</summary>
        Public Function File(ParamArray parts As String()) As String
            Dim target = Path.Combine({Data}.Concat(parts).ToArray())
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            Return target
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _process.Kill()
            _process.WaitForExit()
            If Directory.Exists(Data) Then Directory.Delete(Data, True)
        End Sub
    End Class
End Namespace

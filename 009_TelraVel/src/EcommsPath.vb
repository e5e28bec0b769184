''' <summary>
''' Reads the data directory from eq32.ini once, on first use of the class, and derives inbox and
''' outbox folders beneath that directory's parent, exposing all three as read-only shared paths.
''' </summary>
Friend Class EcommsPath

	Private Shared _file As IniFile = Nothing
	Private Shared _inPath As String = Nothing
	Private Shared _outPath As String = Nothing
	Private Shared _datapath As String = Nothing

	Shared Sub New()
		_file = New IniFile("eq32.ini")
		Dim path As String = _file.GetString("Application Defaults", "data directory", "(none)")
		_datapath = path
		' For a data directory of C:\App\Data, both derived paths sit under C:\App\EQComms\EVBERA.
		Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(path).Parent
		' The trailing backslash lets callers append a file name directly.
		_inPath = di.FullName & "\EQComms\EVBERA\Inbox\"
		_outPath = di.FullName & "\EQComms\EVBERA\Outbox\"
	End Sub

	Public Shared ReadOnly Property InboxPath() As String
		Get
			Return _inPath
		End Get
	End Property

	Public Shared ReadOnly Property DataPath() As String
		Get
			Return _datapath
		End Get
	End Property

	Public Shared ReadOnly Property OutboxPath() As String
		Get
			Return _outPath
		End Get
	End Property

End Class

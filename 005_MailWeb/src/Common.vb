' Keeps process-wide shared state for the SOAP calls: the raw XML of the latest response, a
' substitute request body and the current method name. It also offers helpers for building file
' names, testing membership, finding XML nodes by local name and writing result and fault files.
' The SOAP extension sets MethodName and InXml, and callers set OutXml before a call. GetRootNode
' and GetRootNodeDoc parse InXml again on each call, and SaveFault puts MethodName into its file
' name. Because every field is Shared, whatever was stored last is what every reader sees.
Imports System.Xml
Imports System.IO
Imports System.Text

Class Common
    ''' <summary>
    ''' Raw response text set through InXml; parsed by GetRootNode and GetRootNodeDoc.
    ''' </summary>
    Private Shared _inXml As String
    ''' <summary>
    ''' Substitute request body set through OutXml; the SOAP extension copies its matching element's
    ''' content into outgoing requests.
    ''' </summary>
    Private Shared _outXml As String
    ''' <summary>
    ''' Set on every SOAP stage and used as the last part of fault file names.
    ''' </summary>
    Private Shared _methodName As String

    Public Shared Property MethodName As String
        Get
            Return _methodName
        End Get
        Set(value As String)
            _methodName = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces invalid file name chars with replacement string
    ''' </summary>
    ''' <param name="fileName">File name</param>
    ''' <param name="replacement">Replacement char (underscore default)</param>
    ''' <returns>File name with invalid chars replaced</returns>
    Public Shared Function ReplaceInvalidFileNameChars(ByVal fileName As String, Optional ByVal replacement As Char = "_"c) As String
        ' Null or empty input skips the loop and returns an empty string.
        Dim sb = New StringBuilder
        If (Not String.IsNullOrEmpty(fileName)) Then
            Dim invalidChars() As Char = Path.GetInvalidFileNameChars
            ' A replacement that is itself invalid falls back to underscore, so the result never
            ' contains an invalid character.
            If Array.IndexOf(invalidChars, replacement) <> -1 Then
                replacement = "_"c
            End If
            Dim currPos = 0
            Dim inputFileNameLength = fileName.Length
            ' Copies each run of valid characters and writes one replacement per invalid
            ' character; e.g. "a/b" finds index 1, appends "a" then "_", sets currPos to 2, then
            ' appends "b", giving "a_b".
            While currPos < inputFileNameLength
                Dim index = fileName.IndexOfAny(invalidChars, currPos)
                If index = -1 Then
                    sb.Append(fileName.Substring(currPos, inputFileNameLength - currPos))
                    Exit While
                Else
                    ' Adjacent invalid characters give adjacent replacements with no empty
                    ' substring between them.
                    If index > currPos Then
                        sb.Append(fileName.Substring(currPos, index - currPos))
                    End If
                    sb.Append(replacement)
                    currPos = index + 1
                End If
            End While
        End If
        Return sb.ToString
    End Function

    Public Shared Function IsIn(Of T)(value As T, ParamArray values() As T) As Boolean
        ' A Nothing values array yields False; otherwise Array.IndexOf uses default equality for
        ' T.
        Dim bRet As Boolean = False
        If Not (values Is Nothing) Then
            bRet = (Array.IndexOf(values, value) <> -1)
        End If
        Return bRet
    End Function

    Public Shared Function IsIn(value As String, ignoreCase As Boolean, ParamArray values() As String) As Boolean
        ' String.Compare honours ignoreCase, and the loop stops at the first match.
        Dim bRet As Boolean = False
        If Not (values Is Nothing) Then
            For Each v In values
                If String.Compare(value, v, ignoreCase) = 0 Then
                    bRet = True
                    Exit For
                End If
            Next
        End If
        Return bRet
    End Function

    Public Shared Function GetFaultNode(ByVal node As XmlNode) As XmlNode
        ' local-name() comparison is case-sensitive, so both spellings are tried, "Fault" first.
        Dim rootNode As XmlNode = GetNode(node, "Fault")
        If rootNode Is Nothing Then rootNode = GetNode(node, "fault")
        Return rootNode
    End Function
    Public Shared Function GetNode(ByVal node As XmlNode, ByVal name As String) As XmlNode
        Dim xnode As XmlNode = Nothing
        If node IsNot Nothing Then xnode = node.SelectSingleNode(".//*[local-name()='" & name & "']")
        Return xnode
    End Function
    Public Shared Property InXml() As String
        Get
            Return _inXml
        End Get
        Set(ByVal value As String)
            _inXml = value
        End Set
    End Property

    Public Shared Property OutXml() As String
        Get
            Return _outXml
        End Get
        Set(ByVal value As String)
            _outXml = value
        End Set
    End Property
    Public Shared Function GetRootNode() As XmlNode
        ' An empty or Nothing InXml leaves the document empty, so DocumentElement is Nothing;
        ' malformed text throws when assigned.
        Dim xdoc As New XmlDocument
        If Not String.IsNullOrEmpty(_inXml) Then
            xdoc.InnerXml = _inXml
        End If
        Return xdoc.DocumentElement
    End Function

    Public Shared Function GetRootNodeDoc() As XmlDocument
        Dim xdoc As New XmlDocument
        If Not String.IsNullOrEmpty(_inXml) Then
            xdoc.InnerXml = _inXml
        End If
        Return xdoc
    End Function

    ''' <summary>
    ''' Writes Qno to "Sent_" plus the last segment of qfilename, inside the parent folder of
    ''' filePath; e.g. filePath "jobs\in" and qfilename "q1.xml" give "jobs\Sent_q1.xml",
    ''' overwriting any existing file.
    ''' </summary>
    Public Shared Sub SaveQno(ByVal Qno As String, ByVal qfilename As String, filePath As String)
        Dim fname As String = ""
        Dim ffullname As String
        Dim dir As New DirectoryInfo(filePath)
        fname = dir.Parent.FullName
        dir = Nothing
        Dim dirQ As New DirectoryInfo(qfilename)
        qfilename = "Sent_" & dirQ.Name
        dirQ = Nothing
        ffullname = Path.Combine(fname, qfilename)
        Dim writer As New StreamWriter(ffullname)
        writer.Write(Qno)
        writer.Close()
        writer = Nothing
    End Sub

    ''' <summary>
    ''' Same naming as SaveQno with prefix "SentInv_"; the file holds "code - description" from the
    ''' response status.
    ''' </summary>
    Public Shared Sub SaveInv(ByVal R As MailWeb.PNETInvoice.SubmitTaxInvoiceResponse, ByVal qfilename As String, filePath As String)
        Dim fname As String = ""
        Dim ffullname As String
        Dim dir As New DirectoryInfo(filePath)
        fname = dir.Parent.FullName
        dir = Nothing
        Dim dirQ As New DirectoryInfo(qfilename)
        qfilename = "SentInv_" & dirQ.Name
        dirQ = Nothing
        ffullname = Path.Combine(fname, qfilename)
        Dim writer As New StreamWriter(ffullname)
        writer.Write(R.responseStatus.code & " - " & R.responseStatus.description)
        writer.Close()
        writer = Nothing
    End Sub

    Public Shared Sub SaveFault(ByVal fault As XmlNode, ByVal parameters As String, ByVal filePath As String)
        Dim fname As String

        ' Non-empty parameters must be a well-formed XML fragment; they are wrapped in a
        ' parameters element placed first inside the caller's fault node, which is changed in
        ' place.
        If Not String.IsNullOrEmpty(parameters) Then
            Dim paramNode As XmlNode = fault.OwnerDocument.CreateElement("parameters")
            paramNode.InnerXml = parameters
            fault.InsertBefore(paramNode, fault.FirstChild)
        End If

        ' Saved in filePath itself; two faults in the same second for the same method share a name
        ' and the later one replaces the earlier.
        fname = Path.Combine(filePath, "fault_" & Date.Now.ToString("yyyyMMdd_HHmmss") & "_" & _methodName & ".xml")

        Dim writer As New StreamWriter(fname)
        writer.Write(fault.OuterXml)
        writer.Close()
        writer = Nothing

    End Sub

End Class

Public Class MyPolicy
    Public Function RemoteCertificateValidationCallback(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Accepts the server certificate only when no SSL policy error was reported.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class

' Runs one of four jobs on a background thread: three imports (customers, suppliers, accounts) and
' one transaction export, all handed to MYOBGeneral.SetCompany under a mode number from 1 to 4.
' Each job button stores its mode in _runMode and starts a new BackgroundWorker. The worker's
' progress messages are written to lbl. When the job finishes, the latest message is shown in a
' box titled for that mode, and the buttons are enabled again. Other buttons open Form2, show the
' error log in Notepad, or close the form.
Imports System.ComponentModel

Public Class Form1
    Dim _worker As BackgroundWorker
    Dim _runMode As Integer
    ''' <summary>
    ''' Builds a new worker and wires its handlers for every run. _runMode must be set before
    ''' RunWorkerAsync, because DoWork reads it on the worker thread.
    ''' </summary>
    Private Sub run(ByVal mode As Integer)
        _worker = New BackgroundWorker
        _worker.WorkerReportsProgress = True
        AddHandler (_worker.DoWork), AddressOf worker_DoWork
        AddHandler (_worker.ProgressChanged), AddressOf worker_ProgressChanged
        AddHandler (_worker.RunWorkerCompleted), AddressOf worker_RunWorkerCompleted
        _runMode = mode
        _worker.RunWorkerAsync()
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Dim sTitle As String = ""
        ' Only modes 1 to 4 get a title; any other value leaves the title empty.
        If (_runMode = 1) Then
            sTitle = "Customers import"
        ElseIf (_runMode = 2) Then
            sTitle = "Suppliers import"
        ElseIf (_runMode = 3) Then
            sTitle = "Accounts import"
        ElseIf (_runMode = 4) Then
            sTitle = "Transaction export"
        End If
        ' Shows the last progress text first, so a failed job also gets a second box with the
        ' error message.
        MsgBox(lbl.Text, MsgBoxStyle.OkOnly, sTitle)
        CmdCust.Enabled = True
        CmdSuppl.Enabled = True
        CmdAcc.Enabled = True
        CmdOut.Enabled = True

        If (e.Error IsNot Nothing) Then
            MsgBox(e.Error.Message)
        ElseIf e.Cancelled Then
            Return
        End If
    End Sub

    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        ' UserState must not be Nothing, so every progress report has to carry a status object.
        lbl.Text = e.UserState.ToString()
    End Sub

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim m As New MYOBGeneral
        ' The sender is the running worker, which lets SetCompany report progress to lbl.
        m.SetCompany(_runMode, TryCast(sender, BackgroundWorker))
    End Sub

    Private Sub CmdErrLog_Click(sender As Object, e As EventArgs) Handles CmdErrLog.Click
        Dim sFile As String = My.Application.Info.DirectoryPath.ToString & "\MYOBLoad.txt"
        If My.Computer.FileSystem.FileExists(sFile) = True Then
            Shell("Notepad.exe " & sFile, 1)
            SendKeys.Send("^{END}" & "^")
        Else
            MsgBox("Error file not found.")
        End If
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Call Me.Dispose()
    End Sub

    Private Sub CmdLog_Click(sender As Object, e As EventArgs) Handles CmdLog.Click
        Dim frm As Form2
        frm = New Form2
        frm.Show()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = Application.ProductVersion
    End Sub

    Private Sub CmdCust_Click(sender As Object, e As EventArgs) Handles CmdCust.Click
        ' Disabling all four job buttons keeps one job running at a time. The completion handler
        ' enables them again.
        run(1)
        CmdCust.Enabled = False
        CmdOut.Enabled = False
        CmdAcc.Enabled = False
        CmdSuppl.Enabled = False
    End Sub

    Private Sub CmdSuppl_Click(sender As Object, e As EventArgs) Handles CmdSuppl.Click
        run(2)
        CmdCust.Enabled = False
        CmdOut.Enabled = False
        CmdAcc.Enabled = False
        CmdSuppl.Enabled = False
    End Sub

    Private Sub CmdAcc_Click(sender As Object, e As EventArgs) Handles CmdAcc.Click
        run(3)
        CmdCust.Enabled = False
        CmdOut.Enabled = False
        CmdAcc.Enabled = False
        CmdSuppl.Enabled = False
    End Sub

    Private Sub CmdOut_Click(sender As Object, e As EventArgs) Handles CmdOut.Click
        run(4)
        CmdCust.Enabled = False
        CmdOut.Enabled = False
        CmdAcc.Enabled = False
        CmdSuppl.Enabled = False
    End Sub
End Class

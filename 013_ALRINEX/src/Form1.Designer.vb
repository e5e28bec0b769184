<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.CmdCust = New System.Windows.Forms.Button()
        Me.lbl = New System.Windows.Forms.Label()
        Me.CmdOut = New System.Windows.Forms.Button()
        Me.BgWorker = New System.ComponentModel.BackgroundWorker()
        Me.CmdErrLog = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdLog = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdSuppl = New System.Windows.Forms.Button()
        Me.CmdAcc = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CmdCust
        '
        Me.CmdCust.Location = New System.Drawing.Point(59, 66)
        Me.CmdCust.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CmdCust.Name = "CmdCust"
        Me.CmdCust.Size = New System.Drawing.Size(307, 34)
        Me.CmdCust.TabIndex = 0
        Me.CmdCust.Text = "Download customers cards"
        Me.CmdCust.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(32, 27)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(0, 17)
        Me.lbl.TabIndex = 1
        '
        'CmdOut
        '
        Me.CmdOut.Location = New System.Drawing.Point(57, 256)
        Me.CmdOut.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CmdOut.Name = "CmdOut"
        Me.CmdOut.Size = New System.Drawing.Size(307, 34)
        Me.CmdOut.TabIndex = 2
        Me.CmdOut.Text = "Upload invoices to MYOB"
        Me.CmdOut.UseVisualStyleBackColor = True
        '
        'BgWorker
        '
        Me.BgWorker.WorkerReportsProgress = True
        Me.BgWorker.WorkerSupportsCancellation = True
        '
        'CmdErrLog
        '
        Me.CmdErrLog.Location = New System.Drawing.Point(173, 317)
        Me.CmdErrLog.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CmdErrLog.Name = "CmdErrLog"
        Me.CmdErrLog.Size = New System.Drawing.Size(80, 34)
        Me.CmdErrLog.TabIndex = 3
        Me.CmdErrLog.Text = "Error Log"
        Me.CmdErrLog.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(279, 317)
        Me.CmdExit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(85, 34)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "Exit"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdLog
        '
        Me.CmdLog.Location = New System.Drawing.Point(61, 317)
        Me.CmdLog.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CmdLog.Name = "CmdLog"
        Me.CmdLog.Size = New System.Drawing.Size(73, 33)
        Me.CmdLog.TabIndex = 5
        Me.CmdLog.Text = "Log"
        Me.CmdLog.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(313, 354)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        '
        'CmdSuppl
        '
        Me.CmdSuppl.Location = New System.Drawing.Point(60, 117)
        Me.CmdSuppl.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CmdSuppl.Name = "CmdSuppl"
        Me.CmdSuppl.Size = New System.Drawing.Size(304, 33)
        Me.CmdSuppl.TabIndex = 7
        Me.CmdSuppl.Text = "Download suppliers cards"
        Me.CmdSuppl.UseVisualStyleBackColor = True
        '
        'CmdAcc
        '
        Me.CmdAcc.Location = New System.Drawing.Point(61, 169)
        Me.CmdAcc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CmdAcc.Name = "CmdAcc"
        Me.CmdAcc.Size = New System.Drawing.Size(304, 33)
        Me.CmdAcc.TabIndex = 8
        Me.CmdAcc.Text = "Download accounts"
        Me.CmdAcc.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 393)
        Me.Controls.Add(Me.CmdAcc)
        Me.Controls.Add(Me.CmdSuppl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdLog)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdErrLog)
        Me.Controls.Add(Me.CmdOut)
        Me.Controls.Add(Me.lbl)
        Me.Controls.Add(Me.CmdCust)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Account Right - Import Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdCust As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents CmdOut As System.Windows.Forms.Button
    Friend WithEvents BgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents CmdErrLog As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdLog As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdSuppl As System.Windows.Forms.Button
    Friend WithEvents CmdAcc As Button
End Class

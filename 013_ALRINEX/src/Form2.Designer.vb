<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DTFrom = New System.Windows.Forms.DateTimePicker
        Me.DTTo = New System.Windows.Forms.DateTimePicker
        Me.DataAccess = New System.Windows.Forms.DataGridView
        Me.cmdRec = New System.Windows.Forms.Button
        Me.CmbCorS = New System.Windows.Forms.ComboBox
        Me.cmbTrans = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtQno = New System.Windows.Forms.TextBox
        Me.txtInvNo = New System.Windows.Forms.TextBox
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.RBdate = New System.Windows.Forms.RadioButton
        Me.RBexp = New System.Windows.Forms.RadioButton
        Me.DTReset = New System.Windows.Forms.DateTimePicker
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        CType(Me.DataAccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(245, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(471, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "To"
        '
        'DTFrom
        '
        Me.DTFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFrom.Location = New System.Drawing.Point(291, 32)
        Me.DTFrom.Name = "DTFrom"
        Me.DTFrom.Size = New System.Drawing.Size(143, 22)
        Me.DTFrom.TabIndex = 2
        '
        'DTTo
        '
        Me.DTTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTTo.Location = New System.Drawing.Point(502, 32)
        Me.DTTo.Name = "DTTo"
        Me.DTTo.Size = New System.Drawing.Size(135, 22)
        Me.DTTo.TabIndex = 3
        '
        'DataAccess
        '
        Me.DataAccess.AllowUserToAddRows = False
        Me.DataAccess.AllowUserToDeleteRows = False
        Me.DataAccess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataAccess.Location = New System.Drawing.Point(77, 71)
        Me.DataAccess.Name = "DataAccess"
        Me.DataAccess.RowTemplate.Height = 24
        Me.DataAccess.Size = New System.Drawing.Size(1177, 554)
        Me.DataAccess.TabIndex = 4
        '
        'cmdRec
        '
        Me.cmdRec.FlatAppearance.BorderSize = 0
        Me.cmdRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!)
        Me.cmdRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRec.Location = New System.Drawing.Point(1141, 639)
        Me.cmdRec.Name = "cmdRec"
        Me.cmdRec.Size = New System.Drawing.Size(113, 27)
        Me.cmdRec.TabIndex = 5
        Me.cmdRec.Text = "Reset"
        Me.cmdRec.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRec.UseVisualStyleBackColor = True
        '
        'CmbCorS
        '
        Me.CmbCorS.FormattingEnabled = True
        Me.CmbCorS.Items.AddRange(New Object() {"Customers", "Suppliers"})
        Me.CmbCorS.Location = New System.Drawing.Point(77, 32)
        Me.CmbCorS.Name = "CmbCorS"
        Me.CmbCorS.Size = New System.Drawing.Size(121, 24)
        Me.CmbCorS.TabIndex = 6
        '
        'cmbTrans
        '
        Me.cmbTrans.FormattingEnabled = True
        Me.cmbTrans.Items.AddRange(New Object() {"All", "Exported", "Not exported"})
        Me.cmbTrans.Location = New System.Drawing.Point(678, 33)
        Me.cmbTrans.Name = "cmbTrans"
        Me.cmbTrans.Size = New System.Drawing.Size(144, 24)
        Me.cmbTrans.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(854, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Quote No"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1021, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Invoice No"
        '
        'txtQno
        '
        Me.txtQno.Location = New System.Drawing.Point(929, 33)
        Me.txtQno.Name = "txtQno"
        Me.txtQno.Size = New System.Drawing.Size(68, 22)
        Me.txtQno.TabIndex = 10
        '
        'txtInvNo
        '
        Me.txtInvNo.Location = New System.Drawing.Point(1101, 33)
        Me.txtInvNo.Name = "txtInvNo"
        Me.txtInvNo.Size = New System.Drawing.Size(81, 22)
        Me.txtInvNo.TabIndex = 11
        '
        'cmdRefresh
        '
        Me.cmdRefresh.AccessibleName = "cndRefresh"
        Me.cmdRefresh.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.Green
        Me.cmdRefresh.Location = New System.Drawing.Point(1229, 30)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(25, 26)
        Me.cmdRefresh.TabIndex = 12
        Me.cmdRefresh.Text = "a"
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'RBdate
        '
        Me.RBdate.AutoSize = True
        Me.RBdate.Location = New System.Drawing.Point(997, 657)
        Me.RBdate.Name = "RBdate"
        Me.RBdate.Size = New System.Drawing.Size(138, 21)
        Me.RBdate.TabIndex = 13
        Me.RBdate.TabStop = True
        Me.RBdate.Text = "Transaction Date"
        Me.RBdate.UseVisualStyleBackColor = True
        '
        'RBexp
        '
        Me.RBexp.AutoSize = True
        Me.RBexp.Checked = True
        Me.RBexp.Location = New System.Drawing.Point(997, 630)
        Me.RBexp.Name = "RBexp"
        Me.RBexp.Size = New System.Drawing.Size(116, 21)
        Me.RBexp.TabIndex = 14
        Me.RBexp.TabStop = True
        Me.RBexp.Text = "Exported Flag"
        Me.RBexp.UseVisualStyleBackColor = True
        '
        'DTReset
        '
        Me.DTReset.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTReset.Location = New System.Drawing.Point(1024, 684)
        Me.DTReset.Name = "DTReset"
        Me.DTReset.Size = New System.Drawing.Size(115, 22)
        Me.DTReset.TabIndex = 15
        Me.DTReset.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(77, 637)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(101, 28)
        Me.cmdPrint.TabIndex = 16
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1343, 711)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.DTReset)
        Me.Controls.Add(Me.RBexp)
        Me.Controls.Add(Me.RBdate)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.txtInvNo)
        Me.Controls.Add(Me.txtQno)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbTrans)
        Me.Controls.Add(Me.CmbCorS)
        Me.Controls.Add(Me.cmdRec)
        Me.Controls.Add(Me.DataAccess)
        Me.Controls.Add(Me.DTTo)
        Me.Controls.Add(Me.DTFrom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.Text = "Export log"
        CType(Me.DataAccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataAccess As System.Windows.Forms.DataGridView
    Friend WithEvents cmdRec As System.Windows.Forms.Button
    Friend WithEvents CmbCorS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTrans As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtQno As System.Windows.Forms.TextBox
    Friend WithEvents txtInvNo As System.Windows.Forms.TextBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents RBdate As System.Windows.Forms.RadioButton
    Friend WithEvents RBexp As System.Windows.Forms.RadioButton
    Friend WithEvents DTReset As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class

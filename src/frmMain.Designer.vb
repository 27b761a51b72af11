<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.checkWord1 = New System.Windows.Forms.RadioButton()
        Me.checkWord2 = New System.Windows.Forms.RadioButton()
        Me.listWords = New System.Windows.Forms.ListBox()
        Me.cboDict = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'checkWord1
        '
        Me.checkWord1.Checked = True
        Me.checkWord1.Location = New System.Drawing.Point(12, 40)
        Me.checkWord1.Name = "checkWord1"
        Me.checkWord1.Size = New System.Drawing.Size(90, 20)
        Me.checkWord1.Text = "Words"
        '
        'checkWord2
        '
        Me.checkWord2.Location = New System.Drawing.Point(108, 40)
        Me.checkWord2.Name = "checkWord2"
        Me.checkWord2.Size = New System.Drawing.Size(110, 20)
        Me.checkWord2.Text = "Transcription"
        '
        'listWords
        '
        Me.listWords.DisplayMember = "Words"
        Me.listWords.Location = New System.Drawing.Point(12, 96)
        Me.listWords.Name = "listWords"
        Me.listWords.Size = New System.Drawing.Size(206, 316)
        '
        'cboDict
        '
        Me.cboDict.DisplayMember = "DictTable"
        Me.cboDict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDict.Location = New System.Drawing.Point(12, 12)
        Me.cboDict.Name = "cboDict"
        Me.cboDict.Size = New System.Drawing.Size(206, 21)
        Me.cboDict.ValueMember = "DictFile"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 430)
        Me.Controls.Add(Me.checkWord1)
        Me.Controls.Add(Me.checkWord2)
        Me.Controls.Add(Me.listWords)
        Me.Controls.Add(Me.cboDict)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LandeVel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents checkWord1 As System.Windows.Forms.RadioButton
    Friend WithEvents checkWord2 As System.Windows.Forms.RadioButton
    Friend WithEvents listWords As System.Windows.Forms.ListBox
    Friend WithEvents cboDict As System.Windows.Forms.ComboBox

End Class

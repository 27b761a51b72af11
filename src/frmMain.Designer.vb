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
        Me.cboKeyboard = New System.Windows.Forms.ComboBox()
        Me.EnglishUSKeyboard1 = New LandeVel.EnglishUSKeyboard()
        Me.PalilatinKeyboard1 = New LandeVel.PalilatinKeyboard()
        Me.PinyinKeyboard1 = New LandeVel.PinyinKeyboard()
        Me.DevanagariKeyboard1 = New LandeVel.DevanagariKeyboard()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.btnNewDict = New System.Windows.Forms.Button()
        Me.btnDeleteDict = New System.Windows.Forms.Button()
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
        'cboKeyboard
        '
        Me.cboKeyboard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKeyboard.Items.AddRange(New Object() {"English (US)", "Pali", "Pinyin", "Devanagari"})
        Me.cboKeyboard.Location = New System.Drawing.Point(224, 12)
        Me.cboKeyboard.Name = "cboKeyboard"
        Me.cboKeyboard.Size = New System.Drawing.Size(140, 21)
        '
        'EnglishUSKeyboard1
        '
        Me.EnglishUSKeyboard1.Location = New System.Drawing.Point(12, 66)
        Me.EnglishUSKeyboard1.Name = "EnglishUSKeyboard1"
        Me.EnglishUSKeyboard1.Size = New System.Drawing.Size(206, 20)
        '
        'PalilatinKeyboard1
        '
        Me.PalilatinKeyboard1.Location = New System.Drawing.Point(12, 66)
        Me.PalilatinKeyboard1.Name = "PalilatinKeyboard1"
        Me.PalilatinKeyboard1.Size = New System.Drawing.Size(206, 20)
        '
        'PinyinKeyboard1
        '
        Me.PinyinKeyboard1.Location = New System.Drawing.Point(12, 66)
        Me.PinyinKeyboard1.Name = "PinyinKeyboard1"
        Me.PinyinKeyboard1.Size = New System.Drawing.Size(206, 20)
        '
        'DevanagariKeyboard1
        '
        Me.DevanagariKeyboard1.Location = New System.Drawing.Point(12, 66)
        Me.DevanagariKeyboard1.Name = "DevanagariKeyboard1"
        Me.DevanagariKeyboard1.Size = New System.Drawing.Size(206, 20)
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(224, 40)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.ReadOnly = True
        Me.txtDetails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetails.Size = New System.Drawing.Size(404, 372)
        '
        'btnNewDict
        '
        Me.btnNewDict.Location = New System.Drawing.Point(370, 11)
        Me.btnNewDict.Name = "btnNewDict"
        Me.btnNewDict.Size = New System.Drawing.Size(125, 23)
        Me.btnNewDict.Text = "New dictionary"
        '
        'btnDeleteDict
        '
        Me.btnDeleteDict.Location = New System.Drawing.Point(503, 11)
        Me.btnDeleteDict.Name = "btnDeleteDict"
        Me.btnDeleteDict.Size = New System.Drawing.Size(125, 23)
        Me.btnDeleteDict.Text = "Delete dictionary"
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
        Me.Controls.Add(Me.cboKeyboard)
        Me.Controls.Add(Me.EnglishUSKeyboard1)
        Me.Controls.Add(Me.PalilatinKeyboard1)
        Me.Controls.Add(Me.PinyinKeyboard1)
        Me.Controls.Add(Me.DevanagariKeyboard1)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.btnNewDict)
        Me.Controls.Add(Me.btnDeleteDict)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LandeVel"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents checkWord1 As System.Windows.Forms.RadioButton
    Friend WithEvents checkWord2 As System.Windows.Forms.RadioButton
    Friend WithEvents listWords As System.Windows.Forms.ListBox
    Friend WithEvents cboDict As System.Windows.Forms.ComboBox
    Friend WithEvents cboKeyboard As System.Windows.Forms.ComboBox
    Friend WithEvents EnglishUSKeyboard1 As LandeVel.EnglishUSKeyboard
    Friend WithEvents PalilatinKeyboard1 As LandeVel.PalilatinKeyboard
    Friend WithEvents PinyinKeyboard1 As LandeVel.PinyinKeyboard
    Friend WithEvents DevanagariKeyboard1 As LandeVel.DevanagariKeyboard
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents btnNewDict As System.Windows.Forms.Button
    Friend WithEvents btnDeleteDict As System.Windows.Forms.Button

End Class

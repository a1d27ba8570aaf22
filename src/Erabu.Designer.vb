<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Erabu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        BtnFile = New Button()
        BtnFolder = New Button()
        BtnClear = New Button()
        SuspendLayout()
        ' 
        ' BtnFile
        ' 
        BtnFile.DialogResult = DialogResult.OK
        BtnFile.Location = New Point(12, 12)
        BtnFile.Name = "BtnFile"
        BtnFile.Size = New Size(110, 40)
        BtnFile.TabIndex = 0
        BtnFile.Text = "曲ファイル"
        ' 
        ' BtnFolder
        ' 
        BtnFolder.DialogResult = DialogResult.Yes
        BtnFolder.Location = New Point(128, 12)
        BtnFolder.Name = "BtnFolder"
        BtnFolder.Size = New Size(110, 40)
        BtnFolder.TabIndex = 1
        BtnFolder.Text = "フォルダ"
        ' 
        ' BtnClear
        ' 
        BtnClear.DialogResult = DialogResult.Cancel
        BtnClear.Location = New Point(244, 12)
        BtnClear.Name = "BtnClear"
        BtnClear.Size = New Size(110, 40)
        BtnClear.TabIndex = 2
        BtnClear.Text = "登録解除"
        ' 
        ' Erabu
        ' 
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(366, 64)
        Controls.Add(BtnFile)
        Controls.Add(BtnFolder)
        Controls.Add(BtnClear)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "Erabu"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "登録する内容を選んでください"
        ResumeLayout(False)
    End Sub

    Friend WithEvents BtnFile As Button
    Friend WithEvents BtnFolder As Button
    Friend WithEvents BtnClear As Button
End Class

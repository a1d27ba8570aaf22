<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Attention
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
        lblInfo = New Label()
        OK_Button = New Button()
        SuspendLayout()
        ' 
        ' lblInfo
        ' 
        lblInfo.Location = New Point(12, 12)
        lblInfo.Name = "lblInfo"
        lblInfo.Size = New Size(360, 60)
        lblInfo.TabIndex = 0
        ' 
        ' OK_Button
        ' 
        OK_Button.DialogResult = DialogResult.OK
        OK_Button.Location = New Point(282, 80)
        OK_Button.Name = "OK_Button"
        OK_Button.Size = New Size(90, 30)
        OK_Button.TabIndex = 1
        OK_Button.Text = "OK"
        ' 
        ' Attention
        ' 
        AcceptButton = OK_Button
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(384, 122)
        Controls.Add(lblInfo)
        Controls.Add(OK_Button)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "Attention"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "お問い合わせ"
        ResumeLayout(False)
    End Sub

    Friend WithEvents lblInfo As Label
    Friend WithEvents OK_Button As Button
End Class

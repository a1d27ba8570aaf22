<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectVer
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        BtnSelect5 = New Button()
        BtnSelect6 = New Button()
        BtnSelectCansel = New Button()
        SuspendLayout()
        ' 
        ' BtnSelect5
        ' 
        BtnSelect5.Location = New Point(12, 12)
        BtnSelect5.Name = "BtnSelect5"
        BtnSelect5.Size = New Size(87, 43)
        BtnSelect5.TabIndex = 1
        BtnSelect5.Text = "Ver.5"
        BtnSelect5.UseVisualStyleBackColor = True
        ' 
        ' BtnSelect6
        ' 
        BtnSelect6.Location = New Point(105, 12)
        BtnSelect6.Name = "BtnSelect6"
        BtnSelect6.Size = New Size(87, 43)
        BtnSelect6.TabIndex = 2
        BtnSelect6.Text = "Ver.6"
        BtnSelect6.UseVisualStyleBackColor = True
        ' 
        ' BtnSelectCansel
        ' 
        BtnSelectCansel.Location = New Point(198, 12)
        BtnSelectCansel.Name = "BtnSelectCansel"
        BtnSelectCansel.Size = New Size(87, 43)
        BtnSelectCansel.TabIndex = 0
        BtnSelectCansel.Text = "キャンセル"
        BtnSelectCansel.UseVisualStyleBackColor = True
        ' 
        ' SelectVer
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(297, 67)
        Controls.Add(BtnSelectCansel)
        Controls.Add(BtnSelect6)
        Controls.Add(BtnSelect5)
        FormBorderStyle = FormBorderStyle.FixedDialog
        Name = "SelectVer"
        StartPosition = FormStartPosition.CenterScreen
        Text = "バージョンを選択してください"
        ResumeLayout(False)
    End Sub

    Friend WithEvents BtnSelect5 As Button
    Friend WithEvents BtnSelect6 As Button
    Friend WithEvents BtnSelectCansel As Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Kakunin
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        TableLayoutPanel1 = New TableLayoutPanel()
        OK_Button = New Button()
        Cancel_Button = New Button()
        lblTitle = New Label()
        lblSelected = New Label()
        TableLayoutPanel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' TableLayoutPanel1
        ' 
        TableLayoutPanel1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        TableLayoutPanel1.ColumnCount = 2
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        TableLayoutPanel1.Controls.Add(OK_Button, 0, 0)
        TableLayoutPanel1.Controls.Add(Cancel_Button, 1, 0)
        TableLayoutPanel1.Location = New Point(12, 61)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 1
        TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Percent, 50F))
        TableLayoutPanel1.Size = New Size(417, 49)
        TableLayoutPanel1.TabIndex = 0
        ' 
        ' OK_Button
        ' 
        OK_Button.Anchor = AnchorStyles.None
        OK_Button.Location = New Point(39, 4)
        OK_Button.Name = "OK_Button"
        OK_Button.Size = New Size(130, 41)
        OK_Button.TabIndex = 0
        OK_Button.Text = "OK"
        ' 
        ' Cancel_Button
        ' 
        Cancel_Button.Anchor = AnchorStyles.None
        Cancel_Button.DialogResult = DialogResult.Cancel
        Cancel_Button.Location = New Point(247, 4)
        Cancel_Button.Name = "Cancel_Button"
        Cancel_Button.Size = New Size(130, 41)
        Cancel_Button.TabIndex = 1
        Cancel_Button.Text = "キャンセル"
        ' 
        ' lblTitle
        ' 
        lblTitle.AutoSize = True
        lblTitle.Font = New Font("MS UI Gothic", 11F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        lblTitle.Location = New Point(23, 29)
        lblTitle.Name = "lblTitle"
        lblTitle.Size = New Size(231, 15)
        lblTitle.TabIndex = 1
        lblTitle.Text = "演奏する曲のファイル名を表示します。"
        ' 
        ' lblSelected
        ' 
        lblSelected.AutoSize = True
        lblSelected.Font = New Font("MS UI Gothic", 11F, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Point, CByte(128))
        lblSelected.Location = New Point(23, 9)
        lblSelected.Name = "lblSelected"
        lblSelected.Size = New Size(247, 15)
        lblSelected.TabIndex = 2
        lblSelected.Text = "選択された曲のタイトルを表示します。"
        ' 
        ' Kakunin
        ' 
        AcceptButton = OK_Button
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = Cancel_Button
        ClientSize = New Size(441, 121)
        Controls.Add(lblSelected)
        Controls.Add(lblTitle)
        Controls.Add(TableLayoutPanel1)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "Kakunin"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "確認"
        TableLayoutPanel1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblSelected As Label
End Class

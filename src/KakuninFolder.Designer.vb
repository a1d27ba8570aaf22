<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KakuninFolder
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
        lblSelected = New Label()
        lblTitle = New Label()
        OK_Button = New Button()
        Cancel_Button = New Button()
        lbxMList = New ListBox()
        Label1 = New Label()
        PlaySelected = New Button()
        SuspendLayout()
        ' 
        ' lblSelected
        ' 
        lblSelected.AutoSize = True
        lblSelected.Font = New Font("MS UI Gothic", 11F, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Point, CByte(128))
        lblSelected.Location = New Point(23, 9)
        lblSelected.Name = "lblSelected"
        lblSelected.Size = New Size(247, 15)
        lblSelected.TabIndex = 5
        lblSelected.Text = "選択された曲のタイトルを表示します。"
        ' 
        ' lblTitle
        ' 
        lblTitle.AutoSize = True
        lblTitle.Font = New Font("MS UI Gothic", 11F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        lblTitle.Location = New Point(23, 29)
        lblTitle.Name = "lblTitle"
        lblTitle.Size = New Size(231, 15)
        lblTitle.TabIndex = 4
        lblTitle.Text = "演奏する曲のファイル名を表示します。"
        ' 
        ' OK_Button
        ' 
        OK_Button.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        OK_Button.Location = New Point(360, 61)
        OK_Button.Name = "OK_Button"
        OK_Button.Size = New Size(244, 87)
        OK_Button.TabIndex = 0
        OK_Button.Text = "ランダムに再生"
        ' 
        ' Cancel_Button
        ' 
        Cancel_Button.DialogResult = DialogResult.Cancel
        Cancel_Button.Location = New Point(360, 389)
        Cancel_Button.Name = "Cancel_Button"
        Cancel_Button.Size = New Size(244, 67)
        Cancel_Button.TabIndex = 2
        Cancel_Button.Text = "キャンセル"
        ' 
        ' lbxMList
        ' 
        lbxMList.DisplayMember = "SName"
        lbxMList.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        lbxMList.FormattingEnabled = True
        lbxMList.ItemHeight = 16
        lbxMList.Location = New Point(12, 61)
        lbxMList.Name = "lbxMList"
        lbxMList.Size = New Size(329, 356)
        lbxMList.TabIndex = 1
        lbxMList.Visible = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label1.Location = New Point(357, 179)
        Label1.Name = "Label1"
        Label1.Size = New Size(250, 128)
        Label1.TabIndex = 374
        Label1.Text = "「ランダムに再生」ボタンを押すと、指定" & vbCrLf & "されたフォルダーにある音楽ファイルの中" & vbCrLf & "からランダムに曲を再生します。" & vbCrLf & vbCrLf & "左のファ" &
    "イルリストから曲名を選択し、" & vbCrLf & "曲名をダブルクリックするか、または" & vbCrLf & "下の「選択した曲から再生」ボタンを" & vbCrLf & "押すと選択された曲を再生します。"
        ' 
        ' PlaySelected
        ' 
        PlaySelected.Font = New Font("MS UI Gothic", 14F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        PlaySelected.Location = New Point(12, 423)
        PlaySelected.Name = "PlaySelected"
        PlaySelected.Size = New Size(329, 33)
        PlaySelected.TabIndex = 375
        PlaySelected.Text = "↑↑↑選択した曲から再生↑↑↑"
        ' 
        ' KakuninFolder
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(621, 468)
        Controls.Add(PlaySelected)
        Controls.Add(Label1)
        Controls.Add(lbxMList)
        Controls.Add(Cancel_Button)
        Controls.Add(OK_Button)
        Controls.Add(lblSelected)
        Controls.Add(lblTitle)
        Name = "KakuninFolder"
        Text = "フォルダーにある曲を再生します。"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblSelected As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents lbxMList As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PlaySelected As Button
End Class

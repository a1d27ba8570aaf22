<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main_ServerSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_ServerSelect))
        CheckServerConnection = New Button()
        Label1 = New Label()
        Button2 = New Button()
        tbxMessage = New TextBox()
        TbxServerName = New TextBox()
        PictureBox1 = New PictureBox()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' CheckServerConnection
        ' 
        CheckServerConnection.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        CheckServerConnection.Location = New Point(104, 125)
        CheckServerConnection.Name = "CheckServerConnection"
        CheckServerConnection.Size = New Size(143, 73)
        CheckServerConnection.TabIndex = 1
        CheckServerConnection.Text = "接続確認"
        CheckServerConnection.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("MS UI Gothic", 11F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Label1.Location = New Point(38, 42)
        Label1.Name = "Label1"
        Label1.Size = New Size(274, 30)
        Label1.TabIndex = 2
        Label1.Text = "リザルトシステムVersion6起動時に表示される" & vbCrLf & "「接続サーバー名」を入力してください。"
        ' 
        ' Button2
        ' 
        Button2.Enabled = False
        Button2.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        Button2.Location = New Point(104, 287)
        Button2.Name = "Button2"
        Button2.Size = New Size(143, 73)
        Button2.TabIndex = 3
        Button2.Text = "設定完了"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' tbxMessage
        ' 
        tbxMessage.BackColor = Color.LightSkyBlue
        tbxMessage.Enabled = False
        tbxMessage.Font = New Font("MS UI Gothic", 11F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        tbxMessage.Location = New Point(21, 213)
        tbxMessage.Multiline = True
        tbxMessage.Name = "tbxMessage"
        tbxMessage.Size = New Size(308, 59)
        tbxMessage.TabIndex = 5
        tbxMessage.Text = "ServerName = AAAAAA" & vbCrLf & "サーバーとの接続に成功しました。" & vbCrLf
        tbxMessage.Visible = False
        ' 
        ' TbxServerName
        ' 
        TbxServerName.Font = New Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        TbxServerName.Location = New Point(21, 87)
        TbxServerName.Name = "TbxServerName"
        TbxServerName.Size = New Size(308, 23)
        TbxServerName.TabIndex = 7
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BorderStyle = BorderStyle.Fixed3D
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(360, 12)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(369, 378)
        PictureBox1.TabIndex = 8
        PictureBox1.TabStop = False
        ' 
        ' Main_ServerSelect
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(743, 404)
        Controls.Add(PictureBox1)
        Controls.Add(TbxServerName)
        Controls.Add(tbxMessage)
        Controls.Add(Button2)
        Controls.Add(Label1)
        Controls.Add(CheckServerConnection)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "Main_ServerSelect"
        StartPosition = FormStartPosition.CenterScreen
        Text = "サーバー選択"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents CheckServerConnection As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents tbxMessage As TextBox
    Friend WithEvents TbxServerName As TextBox
    Friend WithEvents PictureBox1 As PictureBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MusicList
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents OK_Button As Button
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        OK_Button = New Button()
        dgvList = New DataGridView()
        No = New DataGridViewTextBoxColumn()
        Title = New DataGridViewTextBoxColumn()
        Time = New DataGridViewTextBoxColumn()
        CType(dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' OK_Button
        ' 
        OK_Button.Anchor = AnchorStyles.None
        OK_Button.Location = New Point(567, 519)
        OK_Button.Name = "OK_Button"
        OK_Button.Size = New Size(67, 21)
        OK_Button.TabIndex = 0
        OK_Button.Text = "OK"
        ' 
        ' dgvList
        ' 
        dgvList.AllowUserToAddRows = False
        dgvList.AllowUserToDeleteRows = False
        dgvList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvList.Columns.AddRange(New DataGridViewColumn() {No, Title, Time})
        dgvList.Location = New Point(12, 12)
        dgvList.Name = "dgvList"
        dgvList.ReadOnly = True
        dgvList.RowHeadersVisible = False
        dgvList.RowTemplate.Height = 21
        dgvList.Size = New Size(622, 487)
        dgvList.TabIndex = 1
        ' 
        ' No
        ' 
        No.HeaderText = "No"
        No.Name = "No"
        No.ReadOnly = True
        ' 
        ' Title
        ' 
        Title.HeaderText = "Title"
        Title.Name = "Title"
        Title.ReadOnly = True
        ' 
        ' Time
        ' 
        Time.HeaderText = "Time"
        Time.Name = "Time"
        Time.ReadOnly = True
        ' 
        ' MusicList
        ' 
        AcceptButton = OK_Button
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(646, 552)
        Controls.Add(dgvList)
        Controls.Add(OK_Button)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "MusicList"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "MusicList"
        CType(dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents dgvList As DataGridView
    Friend WithEvents No As DataGridViewTextBoxColumn
    Friend WithEvents Title As DataGridViewTextBoxColumn
    Friend WithEvents Time As DataGridViewTextBoxColumn

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MusicButton
    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.SetVol = New System.Windows.Forms.NumericUpDown()
        Me.Settei = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKind = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.btnList = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblRest = New System.Windows.Forms.Label()
        Me.LblNo = New System.Windows.Forms.Label()
        CType(Me.SetVol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(15, 33)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(307, 72)
        Me.StartButton.TabIndex = 0
        Me.StartButton.Text = "曲名"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(9, 8)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(86, 19)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "（未設定）"
        Me.ToolTip1.SetToolTip(Me.lblTitle, "ダブルクリックで変更できます")
        '
        'SetVol
        '
        Me.SetVol.Font = New System.Drawing.Font("MS UI Gothic", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SetVol.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.SetVol.Location = New System.Drawing.Point(257, 120)
        Me.SetVol.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SetVol.Name = "SetVol"
        Me.SetVol.Size = New System.Drawing.Size(63, 29)
        Me.SetVol.TabIndex = 2
        Me.SetVol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SetVol.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Settei
        '
        Me.Settei.Location = New System.Drawing.Point(15, 115)
        Me.Settei.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Settei.Name = "Settei"
        Me.Settei.Size = New System.Drawing.Size(57, 37)
        Me.Settei.TabIndex = 3
        Me.Settei.Text = "設定"
        Me.Settei.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(323, 140)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "%"
        '
        'lblKind
        '
        Me.lblKind.AutoSize = True
        Me.lblKind.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKind.Location = New System.Drawing.Point(80, 123)
        Me.lblKind.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblKind.Name = "lblKind"
        Me.lblKind.Size = New System.Drawing.Size(48, 22)
        Me.lblKind.TabIndex = 5
        Me.lblKind.Text = "WMA"
        Me.lblKind.Visible = False
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTime.Location = New System.Drawing.Point(132, 120)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(53, 20)
        Me.lblTime.TabIndex = 6
        Me.lblTime.Text = "00:00"
        Me.lblTime.Visible = False
        '
        'btnList
        '
        Me.btnList.Location = New System.Drawing.Point(80, 115)
        Me.btnList.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(171, 37)
        Me.btnList.TabIndex = 7
        Me.btnList.Text = "List"
        Me.btnList.UseVisualStyleBackColor = True
        Me.btnList.Visible = False
        '
        'LblRest
        '
        Me.LblRest.AutoSize = True
        Me.LblRest.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblRest.ForeColor = System.Drawing.Color.Blue
        Me.LblRest.Location = New System.Drawing.Point(187, 120)
        Me.LblRest.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblRest.Name = "LblRest"
        Me.LblRest.Size = New System.Drawing.Size(58, 20)
        Me.LblRest.TabIndex = 8
        Me.LblRest.Text = "00:00"
        Me.LblRest.Visible = False
        '
        'LblNo
        '
        Me.LblNo.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblNo.Location = New System.Drawing.Point(283, 8)
        Me.LblNo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblNo.Name = "LblNo"
        Me.LblNo.Size = New System.Drawing.Size(44, 25)
        Me.LblNo.TabIndex = 9
        Me.LblNo.Text = "99"
        Me.LblNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MusicButton
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LblNo)
        Me.Controls.Add(Me.btnList)
        Me.Controls.Add(Me.LblRest)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblKind)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Settei)
        Me.Controls.Add(Me.SetVol)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.StartButton)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "MusicButton"
        Me.Size = New System.Drawing.Size(340, 167)
        CType(Me.SetVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StartButton As Button
    Friend WithEvents lblTitle As Label
    Friend WithEvents SetVol As NumericUpDown
    Friend WithEvents Settei As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblKind As Label
    Friend WithEvents lblTime As Label
    Friend WithEvents btnList As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LblRest As Label
    Friend WithEvents LblNo As Label
End Class

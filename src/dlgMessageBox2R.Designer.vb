<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgMessageBox2R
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
        Me.components = New System.ComponentModel.Container()
        Me.PIC_ICON = New System.Windows.Forms.PictureBox()
        Me.LBL_MESSAGE = New System.Windows.Forms.Label()
        Me.BTN_1 = New System.Windows.Forms.Button()
        Me.BTN_2 = New System.Windows.Forms.Button()
        Me.BTN_3 = New System.Windows.Forms.Button()
        Me.TMR_INTERVAL = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PIC_ICON, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PIC_ICON
        '
        Me.PIC_ICON.Location = New System.Drawing.Point(20, 20)
        Me.PIC_ICON.Name = "PIC_ICON"
        Me.PIC_ICON.Size = New System.Drawing.Size(32, 32)
        Me.PIC_ICON.TabIndex = 0
        Me.PIC_ICON.TabStop = False
        '
        'LBL_MESSAGE
        '
        Me.LBL_MESSAGE.Location = New System.Drawing.Point(64, 24)
        Me.LBL_MESSAGE.MaximumSize = New System.Drawing.Size(480, 0)
        Me.LBL_MESSAGE.Name = "LBL_MESSAGE"
        Me.LBL_MESSAGE.Size = New System.Drawing.Size(0, 13)
        Me.LBL_MESSAGE.TabIndex = 1
        '
        'BTN_1
        '
        Me.BTN_1.Name = "BTN_1"
        Me.BTN_1.Size = New System.Drawing.Size(96, 26)
        Me.BTN_1.TabIndex = 2
        Me.BTN_1.UseVisualStyleBackColor = True
        '
        'BTN_2
        '
        Me.BTN_2.Name = "BTN_2"
        Me.BTN_2.Size = New System.Drawing.Size(96, 26)
        Me.BTN_2.TabIndex = 3
        Me.BTN_2.UseVisualStyleBackColor = True
        '
        'BTN_3
        '
        Me.BTN_3.Name = "BTN_3"
        Me.BTN_3.Size = New System.Drawing.Size(96, 26)
        Me.BTN_3.TabIndex = 4
        Me.BTN_3.UseVisualStyleBackColor = True
        '
        'TMR_INTERVAL
        '
        '
        'dlgMessageBox2R
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 120)
        Me.Controls.Add(Me.PIC_ICON)
        Me.Controls.Add(Me.LBL_MESSAGE)
        Me.Controls.Add(Me.BTN_1)
        Me.Controls.Add(Me.BTN_2)
        Me.Controls.Add(Me.BTN_3)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMessageBox2R"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.PIC_ICON, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PIC_ICON As System.Windows.Forms.PictureBox
    Friend WithEvents LBL_MESSAGE As System.Windows.Forms.Label
    Friend WithEvents BTN_1 As System.Windows.Forms.Button
    Friend WithEvents BTN_2 As System.Windows.Forms.Button
    Friend WithEvents BTN_3 As System.Windows.Forms.Button
    Friend WithEvents TMR_INTERVAL As System.Windows.Forms.Timer
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm集計明細
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lbl処理中 = New System.Windows.Forms.Label
        Me.tmr集計 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lbl処理中
        '
        Me.lbl処理中.AutoSize = True
        Me.lbl処理中.ForeColor = System.Drawing.Color.Black
        Me.lbl処理中.Location = New System.Drawing.Point(12, 9)
        Me.lbl処理中.Name = "lbl処理中"
        Me.lbl処理中.Size = New System.Drawing.Size(65, 12)
        Me.lbl処理中.TabIndex = 0
        Me.lbl処理中.Text = "集計中です。"
        '
        'tmr集計
        '
        Me.tmr集計.Interval = 1
        '
        'Frm集計明細
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(160, 30)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl処理中)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm集計明細"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "集計明細"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl処理中 As System.Windows.Forms.Label
    Friend WithEvents tmr集計 As System.Windows.Forms.Timer
End Class

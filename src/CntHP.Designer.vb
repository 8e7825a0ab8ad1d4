<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CntHP
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.lblHP00 = New System.Windows.Forms.Label()
        Me.lblHP01 = New System.Windows.Forms.Label()
        Me.lblHP02 = New System.Windows.Forms.Label()
        Me.lblHP03 = New System.Windows.Forms.Label()
        Me.lblHP04 = New System.Windows.Forms.Label()
        Me.lblHP05 = New System.Windows.Forms.Label()
        Me.lblHP06 = New System.Windows.Forms.Label()
        Me.lblHP07 = New System.Windows.Forms.Label()
        Me.lblHP08 = New System.Windows.Forms.Label()
        Me.lblHP09 = New System.Windows.Forms.Label()
        Me.lblHP10 = New System.Windows.Forms.Label()
        Me.lblHP11 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblHP00
        '
        Me.lblHP00.Font = New System.Drawing.Font("IPAGothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHP00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHP00.Location = New System.Drawing.Point(0, 6)
        Me.lblHP00.Name = "lblHP00"
        Me.lblHP00.Size = New System.Drawing.Size(900, 30)
        Me.lblHP00.TabIndex = 0
        '
        'lblHP01
        '
        Me.lblHP01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP01.Location = New System.Drawing.Point(10, 44)
        Me.lblHP01.Name = "lblHP01"
        Me.lblHP01.Size = New System.Drawing.Size(300, 20)
        Me.lblHP01.TabIndex = 1
        '
        'lblHP02
        '
        Me.lblHP02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP02.Location = New System.Drawing.Point(10, 66)
        Me.lblHP02.Name = "lblHP02"
        Me.lblHP02.Size = New System.Drawing.Size(300, 20)
        Me.lblHP02.TabIndex = 2
        '
        'lblHP03
        '
        Me.lblHP03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP03.Location = New System.Drawing.Point(560, 44)
        Me.lblHP03.Name = "lblHP03"
        Me.lblHP03.Size = New System.Drawing.Size(80, 20)
        Me.lblHP03.TabIndex = 3
        '
        'lblHP04
        '
        Me.lblHP04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP04.Location = New System.Drawing.Point(640, 44)
        Me.lblHP04.Name = "lblHP04"
        Me.lblHP04.Size = New System.Drawing.Size(70, 20)
        Me.lblHP04.TabIndex = 4
        '
        'lblHP05
        '
        Me.lblHP05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP05.Location = New System.Drawing.Point(560, 66)
        Me.lblHP05.Name = "lblHP05"
        Me.lblHP05.Size = New System.Drawing.Size(80, 20)
        Me.lblHP05.TabIndex = 5
        '
        'lblHP06
        '
        Me.lblHP06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP06.Location = New System.Drawing.Point(640, 66)
        Me.lblHP06.Name = "lblHP06"
        Me.lblHP06.Size = New System.Drawing.Size(70, 20)
        Me.lblHP06.TabIndex = 6
        '
        'lblHP07
        '
        Me.lblHP07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP07.Location = New System.Drawing.Point(720, 44)
        Me.lblHP07.Name = "lblHP07"
        Me.lblHP07.Size = New System.Drawing.Size(70, 20)
        Me.lblHP07.TabIndex = 7
        '
        'lblHP08
        '
        Me.lblHP08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP08.Location = New System.Drawing.Point(790, 44)
        Me.lblHP08.Name = "lblHP08"
        Me.lblHP08.Size = New System.Drawing.Size(100, 20)
        Me.lblHP08.TabIndex = 8
        '
        'lblHP09
        '
        Me.lblHP09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP09.Location = New System.Drawing.Point(720, 66)
        Me.lblHP09.Name = "lblHP09"
        Me.lblHP09.Size = New System.Drawing.Size(70, 20)
        Me.lblHP09.TabIndex = 9
        '
        'lblHP10
        '
        Me.lblHP10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP10.Location = New System.Drawing.Point(790, 66)
        Me.lblHP10.Name = "lblHP10"
        Me.lblHP10.Size = New System.Drawing.Size(100, 20)
        Me.lblHP10.TabIndex = 10
        '
        'lblHP11
        '
        Me.lblHP11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHP11.Location = New System.Drawing.Point(320, 66)
        Me.lblHP11.Name = "lblHP11"
        Me.lblHP11.Size = New System.Drawing.Size(230, 20)
        Me.lblHP11.TabIndex = 11
        '
        'CntHP
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblHP00)
        Me.Controls.Add(Me.lblHP01)
        Me.Controls.Add(Me.lblHP02)
        Me.Controls.Add(Me.lblHP03)
        Me.Controls.Add(Me.lblHP04)
        Me.Controls.Add(Me.lblHP05)
        Me.Controls.Add(Me.lblHP06)
        Me.Controls.Add(Me.lblHP07)
        Me.Controls.Add(Me.lblHP08)
        Me.Controls.Add(Me.lblHP09)
        Me.Controls.Add(Me.lblHP10)
        Me.Controls.Add(Me.lblHP11)
        Me.Name = "CntHP"
        Me.Size = New System.Drawing.Size(900, 100)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblHP00 As System.Windows.Forms.Label
    Friend WithEvents lblHP01 As System.Windows.Forms.Label
    Friend WithEvents lblHP02 As System.Windows.Forms.Label
    Friend WithEvents lblHP03 As System.Windows.Forms.Label
    Friend WithEvents lblHP04 As System.Windows.Forms.Label
    Friend WithEvents lblHP05 As System.Windows.Forms.Label
    Friend WithEvents lblHP06 As System.Windows.Forms.Label
    Friend WithEvents lblHP07 As System.Windows.Forms.Label
    Friend WithEvents lblHP08 As System.Windows.Forms.Label
    Friend WithEvents lblHP09 As System.Windows.Forms.Label
    Friend WithEvents lblHP10 As System.Windows.Forms.Label
    Friend WithEvents lblHP11 As System.Windows.Forms.Label

End Class

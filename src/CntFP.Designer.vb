<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CntFP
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
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.pbrBar = New System.Windows.Forms.ProgressBar()
        Me.btnF01 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF02 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF03 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF04 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF05 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF06 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF07 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF08 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF09 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF10 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF11 = New Global.SK3003.CntFP.clsFPButton()
        Me.btnF12 = New Global.SK3003.CntFP.clsFPButton()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.White
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsg.ForeColor = System.Drawing.Color.Black
        Me.lblMsg.Location = New System.Drawing.Point(6, 4)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(636, 22)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbrBar
        '
        Me.pbrBar.Location = New System.Drawing.Point(650, 4)
        Me.pbrBar.Name = "pbrBar"
        Me.pbrBar.Size = New System.Drawing.Size(244, 22)
        Me.pbrBar.TabIndex = 1
        '
        'btnF01
        '
        Me.btnF01.Location = New System.Drawing.Point(6, 32)
        Me.btnF01.Name = "btnF01"
        Me.btnF01.Size = New System.Drawing.Size(68, 52)
        Me.btnF01.TabIndex = 2
        Me.btnF01.TabStop = False
        Me.btnF01.Text = "F1"
        Me.btnF01.UseVisualStyleBackColor = False
        '
        'btnF02
        '
        Me.btnF02.Location = New System.Drawing.Point(78, 32)
        Me.btnF02.Name = "btnF02"
        Me.btnF02.Size = New System.Drawing.Size(68, 52)
        Me.btnF02.TabIndex = 3
        Me.btnF02.TabStop = False
        Me.btnF02.Text = "F2"
        Me.btnF02.UseVisualStyleBackColor = False
        '
        'btnF03
        '
        Me.btnF03.Location = New System.Drawing.Point(150, 32)
        Me.btnF03.Name = "btnF03"
        Me.btnF03.Size = New System.Drawing.Size(68, 52)
        Me.btnF03.TabIndex = 4
        Me.btnF03.TabStop = False
        Me.btnF03.Text = "F3"
        Me.btnF03.UseVisualStyleBackColor = False
        '
        'btnF04
        '
        Me.btnF04.Location = New System.Drawing.Point(222, 32)
        Me.btnF04.Name = "btnF04"
        Me.btnF04.Size = New System.Drawing.Size(68, 52)
        Me.btnF04.TabIndex = 5
        Me.btnF04.TabStop = False
        Me.btnF04.Text = "F4"
        Me.btnF04.UseVisualStyleBackColor = False
        '
        'btnF05
        '
        Me.btnF05.Location = New System.Drawing.Point(308, 32)
        Me.btnF05.Name = "btnF05"
        Me.btnF05.Size = New System.Drawing.Size(68, 52)
        Me.btnF05.TabIndex = 6
        Me.btnF05.TabStop = False
        Me.btnF05.Text = "F5"
        Me.btnF05.UseVisualStyleBackColor = False
        '
        'btnF06
        '
        Me.btnF06.Location = New System.Drawing.Point(380, 32)
        Me.btnF06.Name = "btnF06"
        Me.btnF06.Size = New System.Drawing.Size(68, 52)
        Me.btnF06.TabIndex = 7
        Me.btnF06.TabStop = False
        Me.btnF06.Text = "F6"
        Me.btnF06.UseVisualStyleBackColor = False
        '
        'btnF07
        '
        Me.btnF07.Location = New System.Drawing.Point(452, 32)
        Me.btnF07.Name = "btnF07"
        Me.btnF07.Size = New System.Drawing.Size(68, 52)
        Me.btnF07.TabIndex = 8
        Me.btnF07.TabStop = False
        Me.btnF07.Text = "F7"
        Me.btnF07.UseVisualStyleBackColor = False
        '
        'btnF08
        '
        Me.btnF08.Location = New System.Drawing.Point(524, 32)
        Me.btnF08.Name = "btnF08"
        Me.btnF08.Size = New System.Drawing.Size(68, 52)
        Me.btnF08.TabIndex = 9
        Me.btnF08.TabStop = False
        Me.btnF08.Text = "F8"
        Me.btnF08.UseVisualStyleBackColor = False
        '
        'btnF09
        '
        Me.btnF09.Location = New System.Drawing.Point(610, 32)
        Me.btnF09.Name = "btnF09"
        Me.btnF09.Size = New System.Drawing.Size(68, 52)
        Me.btnF09.TabIndex = 10
        Me.btnF09.TabStop = False
        Me.btnF09.Text = "F9"
        Me.btnF09.UseVisualStyleBackColor = False
        '
        'btnF10
        '
        Me.btnF10.Location = New System.Drawing.Point(682, 32)
        Me.btnF10.Name = "btnF10"
        Me.btnF10.Size = New System.Drawing.Size(68, 52)
        Me.btnF10.TabIndex = 11
        Me.btnF10.TabStop = False
        Me.btnF10.Text = "F10"
        Me.btnF10.UseVisualStyleBackColor = False
        '
        'btnF11
        '
        Me.btnF11.Location = New System.Drawing.Point(754, 32)
        Me.btnF11.Name = "btnF11"
        Me.btnF11.Size = New System.Drawing.Size(68, 52)
        Me.btnF11.TabIndex = 12
        Me.btnF11.TabStop = False
        Me.btnF11.Text = "F11"
        Me.btnF11.UseVisualStyleBackColor = False
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(826, 32)
        Me.btnF12.Name = "btnF12"
        Me.btnF12.Size = New System.Drawing.Size(68, 52)
        Me.btnF12.TabIndex = 13
        Me.btnF12.TabStop = False
        Me.btnF12.Text = "F12"
        Me.btnF12.UseVisualStyleBackColor = False
        '
        'CntFP
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnF01)
        Me.Controls.Add(Me.btnF02)
        Me.Controls.Add(Me.btnF03)
        Me.Controls.Add(Me.btnF04)
        Me.Controls.Add(Me.btnF05)
        Me.Controls.Add(Me.btnF06)
        Me.Controls.Add(Me.btnF07)
        Me.Controls.Add(Me.btnF08)
        Me.Controls.Add(Me.btnF09)
        Me.Controls.Add(Me.btnF10)
        Me.Controls.Add(Me.btnF11)
        Me.Controls.Add(Me.btnF12)
        Me.Controls.Add(Me.pbrBar)
        Me.Controls.Add(Me.lblMsg)
        Me.Name = "CntFP"
        Me.Size = New System.Drawing.Size(900, 90)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents pbrBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnF01 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF02 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF03 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF04 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF05 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF06 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF07 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF08 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF09 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF10 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF11 As Global.SK3003.CntFP.clsFPButton
    Friend WithEvents btnF12 As Global.SK3003.CntFP.clsFPButton

End Class

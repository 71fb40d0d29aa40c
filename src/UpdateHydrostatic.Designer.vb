<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateHydrostatic
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Post_Sway = New System.Windows.Forms.TextBox()
        Me.Post_Surge = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.update_hydrosta = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.EXP_CW = New System.Windows.Forms.TextBox()
        Me.EXP_CB = New System.Windows.Forms.TextBox()
        Me.EXP_Len = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.EXP_BRD = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.OG_SEMI = New System.Windows.Forms.TextBox()
        Me.EXP_WAREA = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.EXP_KZZ = New System.Windows.Forms.TextBox()
        Me.Exp_Vol = New System.Windows.Forms.TextBox()
        Me.EXP_KXX = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.EXP_GMT = New System.Windows.Forms.TextBox()
        Me.EXP_KYY = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.EXP_GML = New System.Windows.Forms.TextBox()
        Me.HeadAngle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Post_Sway
        '
        Me.Post_Sway.Location = New System.Drawing.Point(147, 388)
        Me.Post_Sway.Name = "Post_Sway"
        Me.Post_Sway.Size = New System.Drawing.Size(83, 22)
        Me.Post_Sway.TabIndex = 109
        Me.Post_Sway.Text = "0"
        Me.Post_Sway.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Post_Surge
        '
        Me.Post_Surge.Location = New System.Drawing.Point(147, 360)
        Me.Post_Surge.Name = "Post_Surge"
        Me.Post_Surge.Size = New System.Drawing.Size(83, 22)
        Me.Post_Surge.TabIndex = 108
        Me.Post_Surge.Text = "0"
        Me.Post_Surge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 391)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 17)
        Me.Label9.TabIndex = 107
        Me.Label9.Text = "Initial Sway Position"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 363)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 17)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Initial Surge Position"
        '
        'update_hydrosta
        '
        Me.update_hydrosta.Location = New System.Drawing.Point(11, 448)
        Me.update_hydrosta.Name = "update_hydrosta"
        Me.update_hydrosta.Size = New System.Drawing.Size(219, 29)
        Me.update_hydrosta.TabIndex = 104
        Me.update_hydrosta.Text = "Update and Close Form"
        Me.update_hydrosta.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(4, 124)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 17)
        Me.Label37.TabIndex = 82
        Me.Label37.Text = "KXX"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(4, 205)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(110, 34)
        Me.Label61.TabIndex = 80
        Me.Label61.Text = "CG From Draft " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(+ve Downward)"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(4, 9)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(36, 17)
        Me.Label44.TabIndex = 96
        Me.Label44.Text = "LOA"
        '
        'EXP_CW
        '
        Me.EXP_CW.Location = New System.Drawing.Point(147, 93)
        Me.EXP_CW.Name = "EXP_CW"
        Me.EXP_CW.Size = New System.Drawing.Size(83, 22)
        Me.EXP_CW.TabIndex = 103
        Me.EXP_CW.Text = "0.08969"
        Me.EXP_CW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_CB
        '
        Me.EXP_CB.Location = New System.Drawing.Point(147, 65)
        Me.EXP_CB.Name = "EXP_CB"
        Me.EXP_CB.Size = New System.Drawing.Size(83, 22)
        Me.EXP_CB.TabIndex = 102
        Me.EXP_CB.Text = "0.21875"
        Me.EXP_CB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_Len
        '
        Me.EXP_Len.Location = New System.Drawing.Point(147, 6)
        Me.EXP_Len.Name = "EXP_Len"
        Me.EXP_Len.Size = New System.Drawing.Size(83, 22)
        Me.EXP_Len.TabIndex = 97
        Me.EXP_Len.Text = "0.954"
        Me.EXP_Len.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(4, 96)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(30, 17)
        Me.Label46.TabIndex = 101
        Me.Label46.Text = "CW"
        '
        'EXP_BRD
        '
        Me.EXP_BRD.Location = New System.Drawing.Point(147, 37)
        Me.EXP_BRD.Name = "EXP_BRD"
        Me.EXP_BRD.Size = New System.Drawing.Size(83, 22)
        Me.EXP_BRD.TabIndex = 99
        Me.EXP_BRD.Text = "0.190"
        Me.EXP_BRD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(4, 68)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(26, 17)
        Me.Label47.TabIndex = 100
        Me.Label47.Text = "CB"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(4, 180)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(35, 17)
        Me.Label39.TabIndex = 86
        Me.Label39.Text = "KZZ"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(4, 335)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(58, 17)
        Me.Label43.TabIndex = 94
        Me.Label43.Text = "WAREA"
        '
        'OG_SEMI
        '
        Me.OG_SEMI.Location = New System.Drawing.Point(147, 205)
        Me.OG_SEMI.Name = "OG_SEMI"
        Me.OG_SEMI.Size = New System.Drawing.Size(83, 22)
        Me.OG_SEMI.TabIndex = 81
        Me.OG_SEMI.Text = "0.131"
        Me.OG_SEMI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_WAREA
        '
        Me.EXP_WAREA.Location = New System.Drawing.Point(147, 332)
        Me.EXP_WAREA.Name = "EXP_WAREA"
        Me.EXP_WAREA.Size = New System.Drawing.Size(83, 22)
        Me.EXP_WAREA.TabIndex = 95
        Me.EXP_WAREA.Text = "0.035"
        Me.EXP_WAREA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(4, 40)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(37, 17)
        Me.Label45.TabIndex = 98
        Me.Label45.Text = "BRD"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(7, 307)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(36, 17)
        Me.Label42.TabIndex = 92
        Me.Label42.Text = "VOL"
        '
        'EXP_KZZ
        '
        Me.EXP_KZZ.Location = New System.Drawing.Point(147, 177)
        Me.EXP_KZZ.Name = "EXP_KZZ"
        Me.EXP_KZZ.Size = New System.Drawing.Size(83, 22)
        Me.EXP_KZZ.TabIndex = 87
        Me.EXP_KZZ.Text = "0.5"
        Me.EXP_KZZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Exp_Vol
        '
        Me.Exp_Vol.Location = New System.Drawing.Point(147, 304)
        Me.Exp_Vol.Name = "Exp_Vol"
        Me.Exp_Vol.Size = New System.Drawing.Size(83, 22)
        Me.Exp_Vol.TabIndex = 93
        Me.Exp_Vol.Text = "0.020955"
        Me.Exp_Vol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_KXX
        '
        Me.EXP_KXX.Location = New System.Drawing.Point(147, 121)
        Me.EXP_KXX.Name = "EXP_KXX"
        Me.EXP_KXX.Size = New System.Drawing.Size(83, 22)
        Me.EXP_KXX.TabIndex = 83
        Me.EXP_KXX.Text = "0.452"
        Me.EXP_KXX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(4, 279)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(39, 17)
        Me.Label41.TabIndex = 90
        Me.Label41.Text = "GMT"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(4, 152)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(35, 17)
        Me.Label38.TabIndex = 84
        Me.Label38.Text = "KYY"
        '
        'EXP_GMT
        '
        Me.EXP_GMT.Location = New System.Drawing.Point(147, 276)
        Me.EXP_GMT.Name = "EXP_GMT"
        Me.EXP_GMT.Size = New System.Drawing.Size(83, 22)
        Me.EXP_GMT.TabIndex = 91
        Me.EXP_GMT.Text = "-0.041"
        Me.EXP_GMT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_KYY
        '
        Me.EXP_KYY.Location = New System.Drawing.Point(147, 149)
        Me.EXP_KYY.Name = "EXP_KYY"
        Me.EXP_KYY.Size = New System.Drawing.Size(83, 22)
        Me.EXP_KYY.TabIndex = 85
        Me.EXP_KYY.Text = "0.385"
        Me.EXP_KYY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(4, 251)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(38, 17)
        Me.Label40.TabIndex = 88
        Me.Label40.Text = "GML"
        '
        'EXP_GML
        '
        Me.EXP_GML.Location = New System.Drawing.Point(147, 248)
        Me.EXP_GML.Name = "EXP_GML"
        Me.EXP_GML.Size = New System.Drawing.Size(83, 22)
        Me.EXP_GML.TabIndex = 89
        Me.EXP_GML.Text = "-0.058"
        Me.EXP_GML.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'HeadAngle
        '
        Me.HeadAngle.Location = New System.Drawing.Point(147, 416)
        Me.HeadAngle.Name = "HeadAngle"
        Me.HeadAngle.Size = New System.Drawing.Size(83, 22)
        Me.HeadAngle.TabIndex = 111
        Me.HeadAngle.Text = "0"
        Me.HeadAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 419)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 17)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Heading Angle"
        '
        'UpdateHydrostatic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(238, 489)
        Me.Controls.Add(Me.HeadAngle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Post_Sway)
        Me.Controls.Add(Me.Post_Surge)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.update_hydrosta)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.EXP_CW)
        Me.Controls.Add(Me.EXP_CB)
        Me.Controls.Add(Me.EXP_Len)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.EXP_BRD)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.OG_SEMI)
        Me.Controls.Add(Me.EXP_WAREA)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.EXP_KZZ)
        Me.Controls.Add(Me.Exp_Vol)
        Me.Controls.Add(Me.EXP_KXX)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.EXP_GMT)
        Me.Controls.Add(Me.EXP_KYY)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.EXP_GML)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "UpdateHydrostatic"
        Me.Text = "UpdateHydrostatic"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Post_Sway As System.Windows.Forms.TextBox
    Friend WithEvents Post_Surge As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents update_hydrosta As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents EXP_CW As System.Windows.Forms.TextBox
    Friend WithEvents EXP_CB As System.Windows.Forms.TextBox
    Friend WithEvents EXP_Len As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents EXP_BRD As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents OG_SEMI As System.Windows.Forms.TextBox
    Friend WithEvents EXP_WAREA As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents EXP_KZZ As System.Windows.Forms.TextBox
    Friend WithEvents Exp_Vol As System.Windows.Forms.TextBox
    Friend WithEvents EXP_KXX As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents EXP_GMT As System.Windows.Forms.TextBox
    Friend WithEvents EXP_KYY As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents EXP_GML As System.Windows.Forms.TextBox
    Friend WithEvents HeadAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

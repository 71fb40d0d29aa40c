<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TheoriticalModel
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Sel_Interaction = New System.Windows.Forms.CheckBox()
        Me.CorrectMath = New System.Windows.Forms.GroupBox()
        Me.Morison = New System.Windows.Forms.CheckBox()
        Me.Visc = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ConfirmMath = New System.Windows.Forms.Button()
        Me.PanelViscCor = New System.Windows.Forms.Panel()
        Me.Btn_AddViscous = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DamRat = New System.Windows.Forms.TextBox()
        Me.Mult = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.NatFre = New System.Windows.Forms.TextBox()
        Me.Sel_MathCor = New System.Windows.Forms.Label()
        Me.List_ModelData = New System.Windows.Forms.ListView()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.CorrectMath.SuspendLayout()
        Me.PanelViscCor.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Sel_Interaction)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CorrectMath)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label51)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ConfirmMath)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelViscCor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Sel_MathCor)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.List_ModelData)
        Me.SplitContainer1.Size = New System.Drawing.Size(822, 473)
        Me.SplitContainer1.SplitterDistance = 327
        Me.SplitContainer1.TabIndex = 0
        '
        'Sel_Interaction
        '
        Me.Sel_Interaction.AutoSize = True
        Me.Sel_Interaction.Checked = True
        Me.Sel_Interaction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Sel_Interaction.Location = New System.Drawing.Point(44, 79)
        Me.Sel_Interaction.Name = "Sel_Interaction"
        Me.Sel_Interaction.Size = New System.Drawing.Size(235, 21)
        Me.Sel_Interaction.TabIndex = 12
        Me.Sel_Interaction.Text = "Wave Interaction Multiple Bodies"
        Me.Sel_Interaction.UseVisualStyleBackColor = True
        '
        'CorrectMath
        '
        Me.CorrectMath.Controls.Add(Me.Morison)
        Me.CorrectMath.Controls.Add(Me.Visc)
        Me.CorrectMath.Location = New System.Drawing.Point(16, 157)
        Me.CorrectMath.Name = "CorrectMath"
        Me.CorrectMath.Size = New System.Drawing.Size(288, 75)
        Me.CorrectMath.TabIndex = 1
        Me.CorrectMath.TabStop = False
        Me.CorrectMath.Text = "Heave Correction"
        '
        'Morison
        '
        Me.Morison.AutoSize = True
        Me.Morison.Location = New System.Drawing.Point(6, 47)
        Me.Morison.Name = "Morison"
        Me.Morison.Size = New System.Drawing.Size(200, 21)
        Me.Morison.TabIndex = 52
        Me.Morison.Text = "Morison Correction Method"
        Me.Morison.UseVisualStyleBackColor = True
        '
        'Visc
        '
        Me.Visc.AutoSize = True
        Me.Visc.Location = New System.Drawing.Point(6, 20)
        Me.Visc.Name = "Visc"
        Me.Visc.Size = New System.Drawing.Size(259, 21)
        Me.Visc.TabIndex = 51
        Me.Visc.Text = "Viscous Damping Correction Method"
        Me.Visc.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(12, 9)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(234, 40)
        Me.Label51.TabIndex = 7
        Me.Label51.Text = "Selected Mathematical Model:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Diffraction Potential Theory" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(16, 52)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(202, 21)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Diffraction Potential Theory"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ConfirmMath
        '
        Me.ConfirmMath.Location = New System.Drawing.Point(131, 431)
        Me.ConfirmMath.Name = "ConfirmMath"
        Me.ConfirmMath.Size = New System.Drawing.Size(186, 37)
        Me.ConfirmMath.TabIndex = 11
        Me.ConfirmMath.Text = "Confirm Mathematic Model"
        Me.ConfirmMath.UseVisualStyleBackColor = True
        '
        'PanelViscCor
        '
        Me.PanelViscCor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelViscCor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelViscCor.Controls.Add(Me.Btn_AddViscous)
        Me.PanelViscCor.Controls.Add(Me.Label1)
        Me.PanelViscCor.Controls.Add(Me.DamRat)
        Me.PanelViscCor.Controls.Add(Me.Mult)
        Me.PanelViscCor.Controls.Add(Me.Label31)
        Me.PanelViscCor.Controls.Add(Me.Label33)
        Me.PanelViscCor.Controls.Add(Me.Label32)
        Me.PanelViscCor.Controls.Add(Me.NatFre)
        Me.PanelViscCor.Location = New System.Drawing.Point(16, 238)
        Me.PanelViscCor.Name = "PanelViscCor"
        Me.PanelViscCor.Size = New System.Drawing.Size(299, 189)
        Me.PanelViscCor.TabIndex = 6
        Me.PanelViscCor.Visible = False
        '
        'Btn_AddViscous
        '
        Me.Btn_AddViscous.Location = New System.Drawing.Point(3, 145)
        Me.Btn_AddViscous.Name = "Btn_AddViscous"
        Me.Btn_AddViscous.Size = New System.Drawing.Size(272, 37)
        Me.Btn_AddViscous.TabIndex = 7
        Me.Btn_AddViscous.Text = "Add or Change Select Model"
        Me.Btn_AddViscous.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Model Damping Data"
        '
        'DamRat
        '
        Me.DamRat.Location = New System.Drawing.Point(177, 34)
        Me.DamRat.Name = "DamRat"
        Me.DamRat.Size = New System.Drawing.Size(98, 22)
        Me.DamRat.TabIndex = 2
        Me.DamRat.Text = "1.628"
        Me.DamRat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Mult
        '
        Me.Mult.Location = New System.Drawing.Point(177, 111)
        Me.Mult.Name = "Mult"
        Me.Mult.Size = New System.Drawing.Size(98, 22)
        Me.Mult.TabIndex = 5
        Me.Mult.Text = "5.65"
        Me.Mult.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(8, 34)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(127, 17)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Damping Ratio (%)"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(8, 115)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 17)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Multiplier"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 73)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(167, 17)
        Me.Label32.TabIndex = 1
        Me.Label32.Text = "Natural Frequency (Sec.)"
        '
        'NatFre
        '
        Me.NatFre.Location = New System.Drawing.Point(178, 71)
        Me.NatFre.Name = "NatFre"
        Me.NatFre.Size = New System.Drawing.Size(97, 22)
        Me.NatFre.TabIndex = 3
        Me.NatFre.Text = "1.94"
        Me.NatFre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Sel_MathCor
        '
        Me.Sel_MathCor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sel_MathCor.AutoEllipsis = True
        Me.Sel_MathCor.AutoSize = True
        Me.Sel_MathCor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sel_MathCor.Location = New System.Drawing.Point(12, 109)
        Me.Sel_MathCor.Name = "Sel_MathCor"
        Me.Sel_MathCor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sel_MathCor.Size = New System.Drawing.Size(272, 40)
        Me.Sel_MathCor.TabIndex = 8
        Me.Sel_MathCor.Text = "Selected Model Correction Method:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'List_ModelData
        '
        Me.List_ModelData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_ModelData.FullRowSelect = True
        Me.List_ModelData.GridLines = True
        Me.List_ModelData.Location = New System.Drawing.Point(0, 0)
        Me.List_ModelData.Name = "List_ModelData"
        Me.List_ModelData.Size = New System.Drawing.Size(491, 473)
        Me.List_ModelData.TabIndex = 4
        Me.List_ModelData.UseCompatibleStateImageBehavior = False
        '
        'TheoriticalModel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(822, 473)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "TheoriticalModel"
        Me.Text = "TheoriticalModel"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.CorrectMath.ResumeLayout(False)
        Me.CorrectMath.PerformLayout()
        Me.PanelViscCor.ResumeLayout(False)
        Me.PanelViscCor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ConfirmMath As System.Windows.Forms.Button
    Friend WithEvents PanelViscCor As System.Windows.Forms.Panel
    Friend WithEvents DamRat As System.Windows.Forms.TextBox
    Friend WithEvents Mult As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents NatFre As System.Windows.Forms.TextBox
    Friend WithEvents Sel_MathCor As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents CorrectMath As System.Windows.Forms.GroupBox
    Friend WithEvents Morison As System.Windows.Forms.CheckBox
    Friend WithEvents Visc As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Btn_AddViscous As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents List_ModelData As System.Windows.Forms.ListView
    Friend WithEvents Sel_Interaction As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnvironmentData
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
        Me.EnvCondPanel = New System.Windows.Forms.Panel()
        Me.Btn_AddLength = New System.Windows.Forms.Button()
        Me.Text_WaveLgt_Cut = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Text_WaveLgt_Longest = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Text_WaveLgt = New System.Windows.Forms.TextBox()
        Me.WaveInpSel = New System.Windows.Forms.GroupBox()
        Me.Sel_WaveLgt_Single = New System.Windows.Forms.RadioButton()
        Me.Sel_WaveLgt_Loop = New System.Windows.Forms.RadioButton()
        Me.SplitCont_Btm = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer_Upper = New System.Windows.Forms.SplitContainer()
        Me.List_WaveLength = New System.Windows.Forms.ListView()
        Me.SplitContaine_DownCtr = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer_Angle = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Btn_AddAngle = New System.Windows.Forms.Button()
        Me.Text_WaveAngle_Cut = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text_WaveAngle_Longest = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Text_WaveAngle = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Sel_WaveAngle_Single = New System.Windows.Forms.RadioButton()
        Me.Sel_WaveAngle_Loop = New System.Windows.Forms.RadioButton()
        Me.List_WaveAngle = New System.Windows.Forms.ListView()
        Me.Btn_Del_Length = New System.Windows.Forms.Button()
        Me.Btn_Del_Angle = New System.Windows.Forms.Button()
        Me.Btn_Reset_WLgt = New System.Windows.Forms.Button()
        Me.Btn_Reset_Angle = New System.Windows.Forms.Button()
        Me.Btn_Save = New System.Windows.Forms.Button()
        Me.EnvCondPanel.SuspendLayout()
        Me.WaveInpSel.SuspendLayout()
        CType(Me.SplitCont_Btm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCont_Btm.Panel1.SuspendLayout()
        Me.SplitCont_Btm.Panel2.SuspendLayout()
        Me.SplitCont_Btm.SuspendLayout()
        CType(Me.SplitContainer_Upper, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Upper.Panel1.SuspendLayout()
        Me.SplitContainer_Upper.Panel2.SuspendLayout()
        Me.SplitContainer_Upper.SuspendLayout()
        CType(Me.SplitContaine_DownCtr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContaine_DownCtr.Panel1.SuspendLayout()
        Me.SplitContaine_DownCtr.Panel2.SuspendLayout()
        Me.SplitContaine_DownCtr.SuspendLayout()
        CType(Me.SplitContainer_Angle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Angle.Panel1.SuspendLayout()
        Me.SplitContainer_Angle.Panel2.SuspendLayout()
        Me.SplitContainer_Angle.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'EnvCondPanel
        '
        Me.EnvCondPanel.Controls.Add(Me.Btn_AddLength)
        Me.EnvCondPanel.Controls.Add(Me.Text_WaveLgt_Cut)
        Me.EnvCondPanel.Controls.Add(Me.Label13)
        Me.EnvCondPanel.Controls.Add(Me.Text_WaveLgt_Longest)
        Me.EnvCondPanel.Controls.Add(Me.Label3)
        Me.EnvCondPanel.Controls.Add(Me.Label12)
        Me.EnvCondPanel.Controls.Add(Me.Text_WaveLgt)
        Me.EnvCondPanel.Location = New System.Drawing.Point(12, 87)
        Me.EnvCondPanel.Name = "EnvCondPanel"
        Me.EnvCondPanel.Size = New System.Drawing.Size(345, 171)
        Me.EnvCondPanel.TabIndex = 18
        '
        'Btn_AddLength
        '
        Me.Btn_AddLength.Location = New System.Drawing.Point(119, 115)
        Me.Btn_AddLength.Name = "Btn_AddLength"
        Me.Btn_AddLength.Size = New System.Drawing.Size(204, 42)
        Me.Btn_AddLength.TabIndex = 25
        Me.Btn_AddLength.Text = "Add Wavelength to List"
        Me.Btn_AddLength.UseVisualStyleBackColor = True
        '
        'Text_WaveLgt_Cut
        '
        Me.Text_WaveLgt_Cut.Location = New System.Drawing.Point(208, 86)
        Me.Text_WaveLgt_Cut.Name = "Text_WaveLgt_Cut"
        Me.Text_WaveLgt_Cut.Size = New System.Drawing.Size(115, 22)
        Me.Text_WaveLgt_Cut.TabIndex = 20
        Me.Text_WaveLgt_Cut.Text = "5"
        Me.Text_WaveLgt_Cut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_WaveLgt_Cut.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(7, 86)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(153, 17)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Number of Wavelength"
        Me.Label13.Visible = False
        '
        'Text_WaveLgt_Longest
        '
        Me.Text_WaveLgt_Longest.Location = New System.Drawing.Point(208, 48)
        Me.Text_WaveLgt_Longest.Name = "Text_WaveLgt_Longest"
        Me.Text_WaveLgt_Longest.Size = New System.Drawing.Size(117, 22)
        Me.Text_WaveLgt_Longest.TabIndex = 19
        Me.Text_WaveLgt_Longest.Text = "9.0"
        Me.Text_WaveLgt_Longest.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_WaveLgt_Longest.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Wave Length"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(141, 17)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Longer Wave Length"
        Me.Label12.Visible = False
        '
        'Text_WaveLgt
        '
        Me.Text_WaveLgt.Location = New System.Drawing.Point(208, 13)
        Me.Text_WaveLgt.Name = "Text_WaveLgt"
        Me.Text_WaveLgt.Size = New System.Drawing.Size(115, 22)
        Me.Text_WaveLgt.TabIndex = 16
        Me.Text_WaveLgt.Text = "1"
        Me.Text_WaveLgt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'WaveInpSel
        '
        Me.WaveInpSel.Controls.Add(Me.Sel_WaveLgt_Single)
        Me.WaveInpSel.Controls.Add(Me.Sel_WaveLgt_Loop)
        Me.WaveInpSel.Location = New System.Drawing.Point(12, 3)
        Me.WaveInpSel.Name = "WaveInpSel"
        Me.WaveInpSel.Size = New System.Drawing.Size(201, 79)
        Me.WaveInpSel.TabIndex = 19
        Me.WaveInpSel.TabStop = False
        Me.WaveInpSel.Text = "Wave Length Input Method"
        '
        'Sel_WaveLgt_Single
        '
        Me.Sel_WaveLgt_Single.AutoSize = True
        Me.Sel_WaveLgt_Single.Checked = True
        Me.Sel_WaveLgt_Single.Location = New System.Drawing.Point(8, 21)
        Me.Sel_WaveLgt_Single.Name = "Sel_WaveLgt_Single"
        Me.Sel_WaveLgt_Single.Size = New System.Drawing.Size(68, 21)
        Me.Sel_WaveLgt_Single.TabIndex = 1
        Me.Sel_WaveLgt_Single.TabStop = True
        Me.Sel_WaveLgt_Single.Text = "Single"
        Me.Sel_WaveLgt_Single.UseVisualStyleBackColor = True
        '
        'Sel_WaveLgt_Loop
        '
        Me.Sel_WaveLgt_Loop.AutoSize = True
        Me.Sel_WaveLgt_Loop.Location = New System.Drawing.Point(8, 50)
        Me.Sel_WaveLgt_Loop.Name = "Sel_WaveLgt_Loop"
        Me.Sel_WaveLgt_Loop.Size = New System.Drawing.Size(175, 21)
        Me.Sel_WaveLgt_Loop.TabIndex = 2
        Me.Sel_WaveLgt_Loop.Text = "Wavelength Range (m)"
        Me.Sel_WaveLgt_Loop.UseVisualStyleBackColor = True
        '
        'SplitCont_Btm
        '
        Me.SplitCont_Btm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitCont_Btm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitCont_Btm.Location = New System.Drawing.Point(0, 0)
        Me.SplitCont_Btm.Name = "SplitCont_Btm"
        Me.SplitCont_Btm.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitCont_Btm.Panel1
        '
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.SplitContainer_Upper)
        '
        'SplitCont_Btm.Panel2
        '
        Me.SplitCont_Btm.Panel2.Controls.Add(Me.SplitContaine_DownCtr)
        Me.SplitCont_Btm.Size = New System.Drawing.Size(680, 595)
        Me.SplitCont_Btm.SplitterDistance = 263
        Me.SplitCont_Btm.TabIndex = 20
        '
        'SplitContainer_Upper
        '
        Me.SplitContainer_Upper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer_Upper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Upper.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Upper.Name = "SplitContainer_Upper"
        '
        'SplitContainer_Upper.Panel1
        '
        Me.SplitContainer_Upper.Panel1.Controls.Add(Me.EnvCondPanel)
        Me.SplitContainer_Upper.Panel1.Controls.Add(Me.Btn_Del_Length)
        Me.SplitContainer_Upper.Panel1.Controls.Add(Me.WaveInpSel)
        '
        'SplitContainer_Upper.Panel2
        '
        Me.SplitContainer_Upper.Panel2.Controls.Add(Me.List_WaveLength)
        Me.SplitContainer_Upper.Size = New System.Drawing.Size(680, 263)
        Me.SplitContainer_Upper.SplitterDistance = 370
        Me.SplitContainer_Upper.TabIndex = 0
        '
        'List_WaveLength
        '
        Me.List_WaveLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_WaveLength.FullRowSelect = True
        Me.List_WaveLength.GridLines = True
        Me.List_WaveLength.Location = New System.Drawing.Point(0, 0)
        Me.List_WaveLength.Name = "List_WaveLength"
        Me.List_WaveLength.Size = New System.Drawing.Size(304, 261)
        Me.List_WaveLength.TabIndex = 2
        Me.List_WaveLength.UseCompatibleStateImageBehavior = False
        '
        'SplitContaine_DownCtr
        '
        Me.SplitContaine_DownCtr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContaine_DownCtr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContaine_DownCtr.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContaine_DownCtr.Location = New System.Drawing.Point(0, 0)
        Me.SplitContaine_DownCtr.Name = "SplitContaine_DownCtr"
        Me.SplitContaine_DownCtr.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContaine_DownCtr.Panel1
        '
        Me.SplitContaine_DownCtr.Panel1.Controls.Add(Me.SplitContainer_Angle)
        '
        'SplitContaine_DownCtr.Panel2
        '
        Me.SplitContaine_DownCtr.Panel2.Controls.Add(Me.Btn_Save)
        Me.SplitContaine_DownCtr.Panel2.Controls.Add(Me.Btn_Reset_Angle)
        Me.SplitContaine_DownCtr.Panel2.Controls.Add(Me.Btn_Reset_WLgt)
        Me.SplitContaine_DownCtr.Size = New System.Drawing.Size(680, 328)
        Me.SplitContaine_DownCtr.SplitterDistance = 262
        Me.SplitContaine_DownCtr.TabIndex = 0
        '
        'SplitContainer_Angle
        '
        Me.SplitContainer_Angle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer_Angle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Angle.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Angle.Name = "SplitContainer_Angle"
        '
        'SplitContainer_Angle.Panel1
        '
        Me.SplitContainer_Angle.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer_Angle.Panel1.Controls.Add(Me.Btn_Del_Angle)
        Me.SplitContainer_Angle.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer_Angle.Panel2
        '
        Me.SplitContainer_Angle.Panel2.Controls.Add(Me.List_WaveAngle)
        Me.SplitContainer_Angle.Size = New System.Drawing.Size(680, 262)
        Me.SplitContainer_Angle.SplitterDistance = 370
        Me.SplitContainer_Angle.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Btn_AddAngle)
        Me.Panel1.Controls.Add(Me.Text_WaveAngle_Cut)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Text_WaveAngle_Longest)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Text_WaveAngle)
        Me.Panel1.Location = New System.Drawing.Point(10, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(345, 171)
        Me.Panel1.TabIndex = 20
        '
        'Btn_AddAngle
        '
        Me.Btn_AddAngle.Location = New System.Drawing.Point(119, 115)
        Me.Btn_AddAngle.Name = "Btn_AddAngle"
        Me.Btn_AddAngle.Size = New System.Drawing.Size(204, 42)
        Me.Btn_AddAngle.TabIndex = 25
        Me.Btn_AddAngle.Text = "Add Wave Direction to List"
        Me.Btn_AddAngle.UseVisualStyleBackColor = True
        '
        'Text_WaveAngle_Cut
        '
        Me.Text_WaveAngle_Cut.Location = New System.Drawing.Point(208, 86)
        Me.Text_WaveAngle_Cut.Name = "Text_WaveAngle_Cut"
        Me.Text_WaveAngle_Cut.Size = New System.Drawing.Size(115, 22)
        Me.Text_WaveAngle_Cut.TabIndex = 20
        Me.Text_WaveAngle_Cut.Text = "2"
        Me.Text_WaveAngle_Cut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 17)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Number of Angle"
        '
        'Text_WaveAngle_Longest
        '
        Me.Text_WaveAngle_Longest.Location = New System.Drawing.Point(208, 48)
        Me.Text_WaveAngle_Longest.Name = "Text_WaveAngle_Longest"
        Me.Text_WaveAngle_Longest.Size = New System.Drawing.Size(117, 22)
        Me.Text_WaveAngle_Longest.TabIndex = 19
        Me.Text_WaveAngle_Longest.Text = "45"
        Me.Text_WaveAngle_Longest.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 17)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Wave Angle"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 17)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Largest Wave Angle"
        '
        'Text_WaveAngle
        '
        Me.Text_WaveAngle.Location = New System.Drawing.Point(208, 13)
        Me.Text_WaveAngle.Name = "Text_WaveAngle"
        Me.Text_WaveAngle.Size = New System.Drawing.Size(115, 22)
        Me.Text_WaveAngle.TabIndex = 16
        Me.Text_WaveAngle.Text = "0"
        Me.Text_WaveAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Sel_WaveAngle_Single)
        Me.GroupBox1.Controls.Add(Me.Sel_WaveAngle_Loop)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(203, 79)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Wave Angle Input Method"
        '
        'Sel_WaveAngle_Single
        '
        Me.Sel_WaveAngle_Single.AutoSize = True
        Me.Sel_WaveAngle_Single.Checked = True
        Me.Sel_WaveAngle_Single.Location = New System.Drawing.Point(8, 21)
        Me.Sel_WaveAngle_Single.Name = "Sel_WaveAngle_Single"
        Me.Sel_WaveAngle_Single.Size = New System.Drawing.Size(68, 21)
        Me.Sel_WaveAngle_Single.TabIndex = 1
        Me.Sel_WaveAngle_Single.TabStop = True
        Me.Sel_WaveAngle_Single.Text = "Single"
        Me.Sel_WaveAngle_Single.UseVisualStyleBackColor = True
        '
        'Sel_WaveAngle_Loop
        '
        Me.Sel_WaveAngle_Loop.AutoSize = True
        Me.Sel_WaveAngle_Loop.Location = New System.Drawing.Point(8, 50)
        Me.Sel_WaveAngle_Loop.Name = "Sel_WaveAngle_Loop"
        Me.Sel_WaveAngle_Loop.Size = New System.Drawing.Size(185, 21)
        Me.Sel_WaveAngle_Loop.TabIndex = 2
        Me.Sel_WaveAngle_Loop.Text = "Wave Angle Range(deg)"
        Me.Sel_WaveAngle_Loop.UseVisualStyleBackColor = True
        '
        'List_WaveAngle
        '
        Me.List_WaveAngle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List_WaveAngle.FullRowSelect = True
        Me.List_WaveAngle.GridLines = True
        Me.List_WaveAngle.Location = New System.Drawing.Point(0, 0)
        Me.List_WaveAngle.Name = "List_WaveAngle"
        Me.List_WaveAngle.Size = New System.Drawing.Size(304, 260)
        Me.List_WaveAngle.TabIndex = 3
        Me.List_WaveAngle.UseCompatibleStateImageBehavior = False
        '
        'Btn_Del_Length
        '
        Me.Btn_Del_Length.Location = New System.Drawing.Point(220, 12)
        Me.Btn_Del_Length.Name = "Btn_Del_Length"
        Me.Btn_Del_Length.Size = New System.Drawing.Size(137, 62)
        Me.Btn_Del_Length.TabIndex = 26
        Me.Btn_Del_Length.Text = "Delect Selected Wavelength"
        Me.Btn_Del_Length.UseVisualStyleBackColor = True
        '
        'Btn_Del_Angle
        '
        Me.Btn_Del_Angle.Location = New System.Drawing.Point(220, 19)
        Me.Btn_Del_Angle.Name = "Btn_Del_Angle"
        Me.Btn_Del_Angle.Size = New System.Drawing.Size(137, 62)
        Me.Btn_Del_Angle.TabIndex = 27
        Me.Btn_Del_Angle.Text = "Delect Selected Wave Angle"
        Me.Btn_Del_Angle.UseVisualStyleBackColor = True
        '
        'Btn_Reset_WLgt
        '
        Me.Btn_Reset_WLgt.Location = New System.Drawing.Point(337, 7)
        Me.Btn_Reset_WLgt.Name = "Btn_Reset_WLgt"
        Me.Btn_Reset_WLgt.Size = New System.Drawing.Size(97, 42)
        Me.Btn_Reset_WLgt.TabIndex = 0
        Me.Btn_Reset_WLgt.Text = "Reset Wavelength"
        Me.Btn_Reset_WLgt.UseVisualStyleBackColor = True
        '
        'Btn_Reset_Angle
        '
        Me.Btn_Reset_Angle.Location = New System.Drawing.Point(451, 7)
        Me.Btn_Reset_Angle.Name = "Btn_Reset_Angle"
        Me.Btn_Reset_Angle.Size = New System.Drawing.Size(97, 42)
        Me.Btn_Reset_Angle.TabIndex = 1
        Me.Btn_Reset_Angle.Text = "Reset Wave Direction"
        Me.Btn_Reset_Angle.UseVisualStyleBackColor = True
        '
        'Btn_Save
        '
        Me.Btn_Save.Location = New System.Drawing.Point(578, 7)
        Me.Btn_Save.Name = "Btn_Save"
        Me.Btn_Save.Size = New System.Drawing.Size(97, 42)
        Me.Btn_Save.TabIndex = 2
        Me.Btn_Save.Text = "Save and Close"
        Me.Btn_Save.UseVisualStyleBackColor = True
        '
        'EnvironmentData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 595)
        Me.Controls.Add(Me.SplitCont_Btm)
        Me.Name = "EnvironmentData"
        Me.Text = "EnvironmentData"
        Me.EnvCondPanel.ResumeLayout(False)
        Me.EnvCondPanel.PerformLayout()
        Me.WaveInpSel.ResumeLayout(False)
        Me.WaveInpSel.PerformLayout()
        Me.SplitCont_Btm.Panel1.ResumeLayout(False)
        Me.SplitCont_Btm.Panel2.ResumeLayout(False)
        CType(Me.SplitCont_Btm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCont_Btm.ResumeLayout(False)
        Me.SplitContainer_Upper.Panel1.ResumeLayout(False)
        Me.SplitContainer_Upper.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Upper, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Upper.ResumeLayout(False)
        Me.SplitContaine_DownCtr.Panel1.ResumeLayout(False)
        Me.SplitContaine_DownCtr.Panel2.ResumeLayout(False)
        CType(Me.SplitContaine_DownCtr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContaine_DownCtr.ResumeLayout(False)
        Me.SplitContainer_Angle.Panel1.ResumeLayout(False)
        Me.SplitContainer_Angle.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Angle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Angle.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents EnvCondPanel As System.Windows.Forms.Panel
    Friend WithEvents Btn_AddLength As System.Windows.Forms.Button
    Friend WithEvents Text_WaveLgt_Cut As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Text_WaveLgt_Longest As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Text_WaveLgt As System.Windows.Forms.TextBox
    Friend WithEvents WaveInpSel As System.Windows.Forms.GroupBox
    Friend WithEvents Sel_WaveLgt_Single As System.Windows.Forms.RadioButton
    Friend WithEvents Sel_WaveLgt_Loop As System.Windows.Forms.RadioButton
    Friend WithEvents SplitCont_Btm As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer_Upper As System.Windows.Forms.SplitContainer
    Friend WithEvents List_WaveLength As System.Windows.Forms.ListView
    Friend WithEvents SplitContaine_DownCtr As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer_Angle As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Btn_AddAngle As System.Windows.Forms.Button
    Friend WithEvents Text_WaveAngle_Cut As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Text_WaveAngle_Longest As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Text_WaveAngle As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Sel_WaveAngle_Single As System.Windows.Forms.RadioButton
    Friend WithEvents Sel_WaveAngle_Loop As System.Windows.Forms.RadioButton
    Friend WithEvents List_WaveAngle As System.Windows.Forms.ListView
    Friend WithEvents Btn_Del_Length As System.Windows.Forms.Button
    Friend WithEvents Btn_Del_Angle As System.Windows.Forms.Button
    Friend WithEvents Btn_Save As System.Windows.Forms.Button
    Friend WithEvents Btn_Reset_Angle As System.Windows.Forms.Button
    Friend WithEvents Btn_Reset_WLgt As System.Windows.Forms.Button
End Class

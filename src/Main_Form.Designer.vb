Partial Class Main_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_Form))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.open_new = New System.Windows.Forms.ToolStripButton()
        Me.open_proj = New System.Windows.Forms.ToolStripButton()
        Me.Save_proj = New System.Windows.Forms.ToolStripButton()
        Me.Export_Result = New System.Windows.Forms.ToolStripButton()
        Me.Exe_toolBar = New System.Windows.Forms.ToolStripButton()
        Me.stop_toolBar = New System.Windows.Forms.ToolStripButton()
        Me.ReadResult = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Num_Cmpt = New System.Windows.Forms.ToolStripLabel()
        Me.Process_Status = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.SplitCont_Btm = New System.Windows.Forms.SplitContainer()
        Me.LOGO = New System.Windows.Forms.Panel()
        Me.PicFLNG = New System.Windows.Forms.Panel()
        Me.Try_Interaction = New System.Windows.Forms.Button()
        Me.NoVisible = New System.Windows.Forms.Panel()
        Me.Try_OG = New System.Windows.Forms.TextBox()
        Me.Cal_SurgePitch = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Morison_Inter = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Btn_SelProjFolder = New System.Windows.Forms.Button()
        Me.ProjectFolder = New System.Windows.Forms.TextBox()
        Me.GroupBox_ExeControl = New System.Windows.Forms.GroupBox()
        Me.Control_Hibernate = New System.Windows.Forms.CheckBox()
        Me.Btn_RunExe = New System.Windows.Forms.Button()
        Me.Btn_StopExe = New System.Windows.Forms.Button()
        Me.GroupBox_Input = New System.Windows.Forms.GroupBox()
        Me.Btn_InputForm = New System.Windows.Forms.Button()
        Me.ListBox_InputControl = New System.Windows.Forms.ListBox()
        Me.SplitContainer_Left = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer_LeftUp = New System.Windows.Forms.SplitContainer()
        Me.Btn_ModifyModel = New System.Windows.Forms.Button()
        Me.Btn_DelModel = New System.Windows.Forms.Button()
        Me.Btn_SystemChk = New System.Windows.Forms.Button()
        Me.Btn_Mesh = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboB_Model_Sel = New System.Windows.Forms.ComboBox()
        Me.GroupBox_Output = New System.Windows.Forms.GroupBox()
        Me.Export_AccChk = New System.Windows.Forms.CheckBox()
        Me.Btn_ViewResult = New System.Windows.Forms.Button()
        Me.Export_DirftForce = New System.Windows.Forms.CheckBox()
        Me.Save_Result = New System.Windows.Forms.Button()
        Me.Export_AddMDamp = New System.Windows.Forms.CheckBox()
        Me.Export_Motion = New System.Windows.Forms.CheckBox()
        Me.Export_Force = New System.Windows.Forms.CheckBox()
        Me.Split_ModelInfor = New System.Windows.Forms.SplitContainer()
        Me.List_ModelInfor = New System.Windows.Forms.ListView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.List_ArranInfor = New System.Windows.Forms.ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Split_Left_Btm = New System.Windows.Forms.SplitContainer()
        Me.Split_WaveData = New System.Windows.Forms.SplitContainer()
        Me.List_WaveLgt = New System.Windows.Forms.ListView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.List_WaveDirect = New System.Windows.Forms.ListView()
        Me.MathModelInfor = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitCont_Btm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCont_Btm.Panel1.SuspendLayout()
        Me.SplitCont_Btm.Panel2.SuspendLayout()
        Me.SplitCont_Btm.SuspendLayout()
        Me.NoVisible.SuspendLayout()
        Me.GroupBox_ExeControl.SuspendLayout()
        Me.GroupBox_Input.SuspendLayout()
        CType(Me.SplitContainer_Left, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_Left.Panel1.SuspendLayout()
        Me.SplitContainer_Left.Panel2.SuspendLayout()
        Me.SplitContainer_Left.SuspendLayout()
        CType(Me.SplitContainer_LeftUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_LeftUp.Panel1.SuspendLayout()
        Me.SplitContainer_LeftUp.Panel2.SuspendLayout()
        Me.SplitContainer_LeftUp.SuspendLayout()
        Me.GroupBox_Output.SuspendLayout()
        CType(Me.Split_ModelInfor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_ModelInfor.Panel1.SuspendLayout()
        Me.Split_ModelInfor.Panel2.SuspendLayout()
        Me.Split_ModelInfor.SuspendLayout()
        CType(Me.Split_Left_Btm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Left_Btm.Panel1.SuspendLayout()
        Me.Split_Left_Btm.Panel2.SuspendLayout()
        Me.Split_Left_Btm.SuspendLayout()
        CType(Me.Split_WaveData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_WaveData.Panel1.SuspendLayout()
        Me.Split_WaveData.Panel2.SuspendLayout()
        Me.Split_WaveData.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.open_new, Me.open_proj, Me.Save_proj, Me.Export_Result, Me.Exe_toolBar, Me.stop_toolBar, Me.ReadResult, Me.ToolStripProgressBar1, Me.Num_Cmpt, Me.Process_Status, Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1221, 30)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'open_new
        '
        Me.open_new.BackgroundImage = CType(resources.GetObject("open_new.BackgroundImage"), System.Drawing.Image)
        Me.open_new.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.open_new.Image = CType(resources.GetObject("open_new.Image"), System.Drawing.Image)
        Me.open_new.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.open_new.Name = "open_new"
        Me.open_new.Size = New System.Drawing.Size(23, 27)
        Me.open_new.Text = "Open New Project"
        '
        'open_proj
        '
        Me.open_proj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.open_proj.Image = CType(resources.GetObject("open_proj.Image"), System.Drawing.Image)
        Me.open_proj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.open_proj.Name = "open_proj"
        Me.open_proj.Size = New System.Drawing.Size(23, 27)
        Me.open_proj.Text = "Open Project File"
        '
        'Save_proj
        '
        Me.Save_proj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Save_proj.Image = CType(resources.GetObject("Save_proj.Image"), System.Drawing.Image)
        Me.Save_proj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Save_proj.Name = "Save_proj"
        Me.Save_proj.Size = New System.Drawing.Size(23, 27)
        Me.Save_proj.Text = "Save Project"
        '
        'Export_Result
        '
        Me.Export_Result.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Export_Result.Enabled = False
        Me.Export_Result.Image = CType(resources.GetObject("Export_Result.Image"), System.Drawing.Image)
        Me.Export_Result.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Export_Result.Name = "Export_Result"
        Me.Export_Result.Size = New System.Drawing.Size(23, 27)
        Me.Export_Result.Text = "Export Result"
        '
        'Exe_toolBar
        '
        Me.Exe_toolBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Exe_toolBar.Enabled = False
        Me.Exe_toolBar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Exe_toolBar.Name = "Exe_toolBar"
        Me.Exe_toolBar.Size = New System.Drawing.Size(99, 27)
        Me.Exe_toolBar.Text = "Start Execute"
        '
        'stop_toolBar
        '
        Me.stop_toolBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stop_toolBar.Enabled = False
        Me.stop_toolBar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.stop_toolBar.Name = "stop_toolBar"
        Me.stop_toolBar.Size = New System.Drawing.Size(99, 27)
        Me.stop_toolBar.Text = "Stop Execute"
        '
        'ReadResult
        '
        Me.ReadResult.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ReadResult.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReadResult.Name = "ReadResult"
        Me.ReadResult.Size = New System.Drawing.Size(225, 27)
        Me.ReadResult.Text = "Read Previous Simulation Result"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(200, 27)
        '
        'Num_Cmpt
        '
        Me.Num_Cmpt.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Num_Cmpt.Name = "Num_Cmpt"
        Me.Num_Cmpt.Size = New System.Drawing.Size(15, 27)
        Me.Num_Cmpt.Text = "-"
        '
        'Process_Status
        '
        Me.Process_Status.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Process_Status.Name = "Process_Status"
        Me.Process_Status.Size = New System.Drawing.Size(15, 27)
        Me.Process_Status.Text = "-"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(157, 27)
        Me.ToolStripLabel1.Text = "Current Process Status:"
        '
        'SplitCont_Btm
        '
        Me.SplitCont_Btm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitCont_Btm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitCont_Btm.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitCont_Btm.Location = New System.Drawing.Point(0, 30)
        Me.SplitCont_Btm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SplitCont_Btm.Name = "SplitCont_Btm"
        '
        'SplitCont_Btm.Panel1
        '
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.LOGO)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.PicFLNG)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.Try_Interaction)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.NoVisible)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.Label7)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.Btn_SelProjFolder)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.ProjectFolder)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.GroupBox_ExeControl)
        Me.SplitCont_Btm.Panel1.Controls.Add(Me.GroupBox_Input)
        '
        'SplitCont_Btm.Panel2
        '
        Me.SplitCont_Btm.Panel2.Controls.Add(Me.SplitContainer_Left)
        Me.SplitCont_Btm.Size = New System.Drawing.Size(1221, 612)
        Me.SplitCont_Btm.SplitterDistance = 407
        Me.SplitCont_Btm.TabIndex = 9
        '
        'LOGO
        '
        Me.LOGO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LOGO.BackgroundImage = My.Resources.Resources.Rounded_Shaped_FPSO_Tandem_2
        Me.LOGO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LOGO.Location = New System.Drawing.Point(3, 4)
        Me.LOGO.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.LOGO.Name = "LOGO"
        Me.LOGO.Size = New System.Drawing.Size(396, 66)
        Me.LOGO.TabIndex = 6
        '
        'PicFLNG
        '
        Me.PicFLNG.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PicFLNG.BackgroundImage = My.Resources.Resources.ABS_Approves_First_Cylindrical_FLNG_Design_1024x635
        Me.PicFLNG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PicFLNG.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicFLNG.Location = New System.Drawing.Point(3, 497)
        Me.PicFLNG.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PicFLNG.Name = "PicFLNG"
        Me.PicFLNG.Size = New System.Drawing.Size(398, 103)
        Me.PicFLNG.TabIndex = 7
        '
        'Try_Interaction
        '
        Me.Try_Interaction.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Try_Interaction.Location = New System.Drawing.Point(148, 87)
        Me.Try_Interaction.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Try_Interaction.Name = "Try_Interaction"
        Me.Try_Interaction.Size = New System.Drawing.Size(197, 34)
        Me.Try_Interaction.TabIndex = 50
        Me.Try_Interaction.Text = "Interaction"
        Me.Try_Interaction.UseVisualStyleBackColor = True
        Me.Try_Interaction.Visible = False
        '
        'NoVisible
        '
        Me.NoVisible.Controls.Add(Me.Try_OG)
        Me.NoVisible.Controls.Add(Me.Cal_SurgePitch)
        Me.NoVisible.Controls.Add(Me.Label8)
        Me.NoVisible.Controls.Add(Me.Morison_Inter)
        Me.NoVisible.Location = New System.Drawing.Point(351, 87)
        Me.NoVisible.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.NoVisible.Name = "NoVisible"
        Me.NoVisible.Size = New System.Drawing.Size(39, 33)
        Me.NoVisible.TabIndex = 6
        Me.NoVisible.Visible = False
        '
        'Try_OG
        '
        Me.Try_OG.Location = New System.Drawing.Point(16, 34)
        Me.Try_OG.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Try_OG.Name = "Try_OG"
        Me.Try_OG.Size = New System.Drawing.Size(100, 22)
        Me.Try_OG.TabIndex = 8
        Me.Try_OG.Text = "-0.154"
        '
        'Cal_SurgePitch
        '
        Me.Cal_SurgePitch.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cal_SurgePitch.Location = New System.Drawing.Point(135, 46)
        Me.Cal_SurgePitch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Cal_SurgePitch.Name = "Cal_SurgePitch"
        Me.Cal_SurgePitch.Size = New System.Drawing.Size(99, 33)
        Me.Cal_SurgePitch.TabIndex = 49
        Me.Cal_SurgePitch.Text = "Calculate Int Mot"
        Me.Cal_SurgePitch.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 17)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "OG (+ve Downward)"
        '
        'Morison_Inter
        '
        Me.Morison_Inter.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Morison_Inter.Location = New System.Drawing.Point(187, 9)
        Me.Morison_Inter.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Morison_Inter.Name = "Morison_Inter"
        Me.Morison_Inter.Size = New System.Drawing.Size(48, 34)
        Me.Morison_Inter.TabIndex = 51
        Me.Morison_Inter.Text = "Morison Interaction"
        Me.Morison_Inter.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 17)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Project Folder:"
        '
        'Btn_SelProjFolder
        '
        Me.Btn_SelProjFolder.BackColor = System.Drawing.Color.Black
        Me.Btn_SelProjFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_SelProjFolder.ForeColor = System.Drawing.Color.White
        Me.Btn_SelProjFolder.Location = New System.Drawing.Point(311, 138)
        Me.Btn_SelProjFolder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_SelProjFolder.Name = "Btn_SelProjFolder"
        Me.Btn_SelProjFolder.Size = New System.Drawing.Size(88, 53)
        Me.Btn_SelProjFolder.TabIndex = 5
        Me.Btn_SelProjFolder.Text = "Select Folder"
        Me.Btn_SelProjFolder.UseVisualStyleBackColor = False
        '
        'ProjectFolder
        '
        Me.ProjectFolder.Location = New System.Drawing.Point(3, 138)
        Me.ProjectFolder.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProjectFolder.Multiline = True
        Me.ProjectFolder.Name = "ProjectFolder"
        Me.ProjectFolder.Size = New System.Drawing.Size(303, 53)
        Me.ProjectFolder.TabIndex = 4
        '
        'GroupBox_ExeControl
        '
        Me.GroupBox_ExeControl.BackColor = System.Drawing.Color.Green
        Me.GroupBox_ExeControl.Controls.Add(Me.Control_Hibernate)
        Me.GroupBox_ExeControl.Controls.Add(Me.Btn_RunExe)
        Me.GroupBox_ExeControl.Controls.Add(Me.Btn_StopExe)
        Me.GroupBox_ExeControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_ExeControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox_ExeControl.Location = New System.Drawing.Point(3, 393)
        Me.GroupBox_ExeControl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox_ExeControl.Name = "GroupBox_ExeControl"
        Me.GroupBox_ExeControl.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox_ExeControl.Size = New System.Drawing.Size(399, 100)
        Me.GroupBox_ExeControl.TabIndex = 1
        Me.GroupBox_ExeControl.TabStop = False
        Me.GroupBox_ExeControl.Text = "Execution Control"
        '
        'Control_Hibernate
        '
        Me.Control_Hibernate.AutoSize = True
        Me.Control_Hibernate.Location = New System.Drawing.Point(9, 74)
        Me.Control_Hibernate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Control_Hibernate.Name = "Control_Hibernate"
        Me.Control_Hibernate.Size = New System.Drawing.Size(377, 24)
        Me.Control_Hibernate.TabIndex = 8
        Me.Control_Hibernate.Text = "Hibernate Computer After Complete Execution"
        Me.Control_Hibernate.UseVisualStyleBackColor = True
        '
        'Btn_RunExe
        '
        Me.Btn_RunExe.BackColor = System.Drawing.Color.Green
        Me.Btn_RunExe.Enabled = False
        Me.Btn_RunExe.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_RunExe.ForeColor = System.Drawing.Color.White
        Me.Btn_RunExe.Location = New System.Drawing.Point(9, 20)
        Me.Btn_RunExe.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_RunExe.Name = "Btn_RunExe"
        Me.Btn_RunExe.Size = New System.Drawing.Size(181, 49)
        Me.Btn_RunExe.TabIndex = 1
        Me.Btn_RunExe.Text = "RUN EXECUTION"
        Me.Btn_RunExe.UseVisualStyleBackColor = False
        '
        'Btn_StopExe
        '
        Me.Btn_StopExe.BackColor = System.Drawing.Color.Red
        Me.Btn_StopExe.Enabled = False
        Me.Btn_StopExe.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_StopExe.ForeColor = System.Drawing.Color.White
        Me.Btn_StopExe.Location = New System.Drawing.Point(212, 20)
        Me.Btn_StopExe.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_StopExe.Name = "Btn_StopExe"
        Me.Btn_StopExe.Size = New System.Drawing.Size(181, 49)
        Me.Btn_StopExe.TabIndex = 6
        Me.Btn_StopExe.Text = "STOP EXECUTION"
        Me.Btn_StopExe.UseVisualStyleBackColor = False
        '
        'GroupBox_Input
        '
        Me.GroupBox_Input.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Input.BackColor = System.Drawing.Color.Green
        Me.GroupBox_Input.Controls.Add(Me.Btn_InputForm)
        Me.GroupBox_Input.Controls.Add(Me.ListBox_InputControl)
        Me.GroupBox_Input.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Input.Location = New System.Drawing.Point(3, 197)
        Me.GroupBox_Input.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox_Input.Name = "GroupBox_Input"
        Me.GroupBox_Input.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox_Input.Size = New System.Drawing.Size(398, 193)
        Me.GroupBox_Input.TabIndex = 0
        Me.GroupBox_Input.TabStop = False
        Me.GroupBox_Input.Text = "Input Control"
        '
        'Btn_InputForm
        '
        Me.Btn_InputForm.BackColor = System.Drawing.Color.Black
        Me.Btn_InputForm.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_InputForm.ForeColor = System.Drawing.Color.White
        Me.Btn_InputForm.Location = New System.Drawing.Point(9, 146)
        Me.Btn_InputForm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_InputForm.Name = "Btn_InputForm"
        Me.Btn_InputForm.Size = New System.Drawing.Size(384, 34)
        Me.Btn_InputForm.TabIndex = 2
        Me.Btn_InputForm.Text = "Insert Data / Status View"
        Me.Btn_InputForm.UseVisualStyleBackColor = False
        '
        'ListBox_InputControl
        '
        Me.ListBox_InputControl.BackColor = System.Drawing.Color.Green
        Me.ListBox_InputControl.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox_InputControl.ForeColor = System.Drawing.Color.White
        Me.ListBox_InputControl.FormattingEnabled = True
        Me.ListBox_InputControl.ItemHeight = 20
        Me.ListBox_InputControl.Items.AddRange(New Object() {"Model/s Construction", "Environment Condition", "Mathematical Model", "Pre-Execute Check List", "Execution Result"})
        Me.ListBox_InputControl.Location = New System.Drawing.Point(7, 30)
        Me.ListBox_InputControl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ListBox_InputControl.Name = "ListBox_InputControl"
        Me.ListBox_InputControl.ScrollAlwaysVisible = True
        Me.ListBox_InputControl.Size = New System.Drawing.Size(385, 104)
        Me.ListBox_InputControl.TabIndex = 1
        '
        'SplitContainer_Left
        '
        Me.SplitContainer_Left.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer_Left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_Left.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_Left.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SplitContainer_Left.Name = "SplitContainer_Left"
        Me.SplitContainer_Left.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer_Left.Panel1
        '
        Me.SplitContainer_Left.Panel1.Controls.Add(Me.SplitContainer_LeftUp)
        '
        'SplitContainer_Left.Panel2
        '
        Me.SplitContainer_Left.Panel2.Controls.Add(Me.Split_Left_Btm)
        Me.SplitContainer_Left.Size = New System.Drawing.Size(810, 612)
        Me.SplitContainer_Left.SplitterDistance = 306
        Me.SplitContainer_Left.TabIndex = 0
        '
        'SplitContainer_LeftUp
        '
        Me.SplitContainer_LeftUp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer_LeftUp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer_LeftUp.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer_LeftUp.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer_LeftUp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.SplitContainer_LeftUp.Name = "SplitContainer_LeftUp"
        '
        'SplitContainer_LeftUp.Panel1
        '
        Me.SplitContainer_LeftUp.Panel1.BackColor = System.Drawing.Color.Green
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.Btn_ModifyModel)
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.Btn_DelModel)
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.Btn_SystemChk)
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.Btn_Mesh)
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.ComboB_Model_Sel)
        Me.SplitContainer_LeftUp.Panel1.Controls.Add(Me.GroupBox_Output)
        Me.SplitContainer_LeftUp.Panel1.ForeColor = System.Drawing.Color.White
        '
        'SplitContainer_LeftUp.Panel2
        '
        Me.SplitContainer_LeftUp.Panel2.Controls.Add(Me.Split_ModelInfor)
        Me.SplitContainer_LeftUp.Size = New System.Drawing.Size(810, 306)
        Me.SplitContainer_LeftUp.SplitterDistance = 270
        Me.SplitContainer_LeftUp.TabIndex = 0
        '
        'Btn_ModifyModel
        '
        Me.Btn_ModifyModel.BackColor = System.Drawing.Color.Black
        Me.Btn_ModifyModel.Location = New System.Drawing.Point(6, 66)
        Me.Btn_ModifyModel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_ModifyModel.Name = "Btn_ModifyModel"
        Me.Btn_ModifyModel.Size = New System.Drawing.Size(260, 30)
        Me.Btn_ModifyModel.TabIndex = 5
        Me.Btn_ModifyModel.Text = "Modify Selected Model Hydrostatic"
        Me.Btn_ModifyModel.UseVisualStyleBackColor = False
        '
        'Btn_DelModel
        '
        Me.Btn_DelModel.BackColor = System.Drawing.Color.Black
        Me.Btn_DelModel.Location = New System.Drawing.Point(7, 102)
        Me.Btn_DelModel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_DelModel.Name = "Btn_DelModel"
        Me.Btn_DelModel.Size = New System.Drawing.Size(257, 30)
        Me.Btn_DelModel.TabIndex = 4
        Me.Btn_DelModel.Text = "Delete Selected Model"
        Me.Btn_DelModel.UseVisualStyleBackColor = False
        '
        'Btn_SystemChk
        '
        Me.Btn_SystemChk.BackColor = System.Drawing.Color.Black
        Me.Btn_SystemChk.Location = New System.Drawing.Point(117, 34)
        Me.Btn_SystemChk.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_SystemChk.Name = "Btn_SystemChk"
        Me.Btn_SystemChk.Size = New System.Drawing.Size(149, 30)
        Me.Btn_SystemChk.TabIndex = 3
        Me.Btn_SystemChk.Text = "Check Arrangement"
        Me.Btn_SystemChk.UseVisualStyleBackColor = False
        '
        'Btn_Mesh
        '
        Me.Btn_Mesh.BackColor = System.Drawing.Color.Black
        Me.Btn_Mesh.Location = New System.Drawing.Point(6, 34)
        Me.Btn_Mesh.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_Mesh.Name = "Btn_Mesh"
        Me.Btn_Mesh.Size = New System.Drawing.Size(109, 30)
        Me.Btn_Mesh.TabIndex = 2
        Me.Btn_Mesh.Text = "Check Mesh"
        Me.Btn_Mesh.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Model/s:"
        '
        'ComboB_Model_Sel
        '
        Me.ComboB_Model_Sel.FormattingEnabled = True
        Me.ComboB_Model_Sel.Location = New System.Drawing.Point(71, 4)
        Me.ComboB_Model_Sel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ComboB_Model_Sel.Name = "ComboB_Model_Sel"
        Me.ComboB_Model_Sel.Size = New System.Drawing.Size(193, 24)
        Me.ComboB_Model_Sel.TabIndex = 0
        '
        'GroupBox_Output
        '
        Me.GroupBox_Output.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Output.Controls.Add(Me.Export_AccChk)
        Me.GroupBox_Output.Controls.Add(Me.Btn_ViewResult)
        Me.GroupBox_Output.Controls.Add(Me.Export_DirftForce)
        Me.GroupBox_Output.Controls.Add(Me.Save_Result)
        Me.GroupBox_Output.Controls.Add(Me.Export_AddMDamp)
        Me.GroupBox_Output.Controls.Add(Me.Export_Motion)
        Me.GroupBox_Output.Controls.Add(Me.Export_Force)
        Me.GroupBox_Output.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Output.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox_Output.Location = New System.Drawing.Point(3, 134)
        Me.GroupBox_Output.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox_Output.Name = "GroupBox_Output"
        Me.GroupBox_Output.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox_Output.Size = New System.Drawing.Size(264, 162)
        Me.GroupBox_Output.TabIndex = 2
        Me.GroupBox_Output.TabStop = False
        Me.GroupBox_Output.Text = "Simulation Result"
        '
        'Export_AccChk
        '
        Me.Export_AccChk.AutoSize = True
        Me.Export_AccChk.Checked = True
        Me.Export_AccChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Export_AccChk.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Export_AccChk.ForeColor = System.Drawing.Color.White
        Me.Export_AccChk.Location = New System.Drawing.Point(125, 82)
        Me.Export_AccChk.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Export_AccChk.Name = "Export_AccChk"
        Me.Export_AccChk.Size = New System.Drawing.Size(130, 21)
        Me.Export_AccChk.TabIndex = 50
        Me.Export_AccChk.Text = "Accuracy Check"
        Me.Export_AccChk.UseVisualStyleBackColor = True
        '
        'Btn_ViewResult
        '
        Me.Btn_ViewResult.BackColor = System.Drawing.Color.Black
        Me.Btn_ViewResult.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_ViewResult.ForeColor = System.Drawing.Color.White
        Me.Btn_ViewResult.Location = New System.Drawing.Point(5, 104)
        Me.Btn_ViewResult.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Btn_ViewResult.Name = "Btn_ViewResult"
        Me.Btn_ViewResult.Size = New System.Drawing.Size(256, 29)
        Me.Btn_ViewResult.TabIndex = 7
        Me.Btn_ViewResult.Text = "View Executed Results"
        Me.Btn_ViewResult.UseVisualStyleBackColor = False
        '
        'Export_DirftForce
        '
        Me.Export_DirftForce.AutoSize = True
        Me.Export_DirftForce.Checked = True
        Me.Export_DirftForce.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Export_DirftForce.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Export_DirftForce.ForeColor = System.Drawing.Color.White
        Me.Export_DirftForce.Location = New System.Drawing.Point(5, 82)
        Me.Export_DirftForce.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Export_DirftForce.Name = "Export_DirftForce"
        Me.Export_DirftForce.Size = New System.Drawing.Size(96, 21)
        Me.Export_DirftForce.TabIndex = 49
        Me.Export_DirftForce.Text = "Drift Force"
        Me.Export_DirftForce.UseVisualStyleBackColor = True
        '
        'Save_Result
        '
        Me.Save_Result.BackColor = System.Drawing.Color.Black
        Me.Save_Result.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Save_Result.ForeColor = System.Drawing.Color.White
        Me.Save_Result.Location = New System.Drawing.Point(6, 136)
        Me.Save_Result.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Save_Result.Name = "Save_Result"
        Me.Save_Result.Size = New System.Drawing.Size(252, 27)
        Me.Save_Result.TabIndex = 48
        Me.Save_Result.Text = "Save File"
        Me.Save_Result.UseVisualStyleBackColor = False
        '
        'Export_AddMDamp
        '
        Me.Export_AddMDamp.AutoSize = True
        Me.Export_AddMDamp.Checked = True
        Me.Export_AddMDamp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Export_AddMDamp.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Export_AddMDamp.ForeColor = System.Drawing.Color.White
        Me.Export_AddMDamp.Location = New System.Drawing.Point(5, 27)
        Me.Export_AddMDamp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Export_AddMDamp.Name = "Export_AddMDamp"
        Me.Export_AddMDamp.Size = New System.Drawing.Size(187, 21)
        Me.Export_AddMDamp.TabIndex = 3
        Me.Export_AddMDamp.Text = "Added Mass and Damping"
        Me.Export_AddMDamp.UseVisualStyleBackColor = True
        '
        'Export_Motion
        '
        Me.Export_Motion.AutoSize = True
        Me.Export_Motion.Checked = True
        Me.Export_Motion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Export_Motion.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Export_Motion.ForeColor = System.Drawing.Color.White
        Me.Export_Motion.Location = New System.Drawing.Point(5, 54)
        Me.Export_Motion.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Export_Motion.Name = "Export_Motion"
        Me.Export_Motion.Size = New System.Drawing.Size(107, 21)
        Me.Export_Motion.TabIndex = 0
        Me.Export_Motion.Text = "Motion RAO"
        Me.Export_Motion.UseVisualStyleBackColor = True
        '
        'Export_Force
        '
        Me.Export_Force.AutoSize = True
        Me.Export_Force.Checked = True
        Me.Export_Force.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Export_Force.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Export_Force.ForeColor = System.Drawing.Color.White
        Me.Export_Force.Location = New System.Drawing.Point(125, 53)
        Me.Export_Force.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Export_Force.Name = "Export_Force"
        Me.Export_Force.Size = New System.Drawing.Size(100, 21)
        Me.Export_Force.TabIndex = 1
        Me.Export_Force.Text = "Force RAO"
        Me.Export_Force.UseVisualStyleBackColor = True
        '
        'Split_ModelInfor
        '
        Me.Split_ModelInfor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_ModelInfor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_ModelInfor.Location = New System.Drawing.Point(0, 0)
        Me.Split_ModelInfor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Split_ModelInfor.Name = "Split_ModelInfor"
        '
        'Split_ModelInfor.Panel1
        '
        Me.Split_ModelInfor.Panel1.Controls.Add(Me.List_ModelInfor)
        Me.Split_ModelInfor.Panel1.Controls.Add(Me.Label2)
        '
        'Split_ModelInfor.Panel2
        '
        Me.Split_ModelInfor.Panel2.Controls.Add(Me.List_ArranInfor)
        Me.Split_ModelInfor.Panel2.Controls.Add(Me.Label3)
        Me.Split_ModelInfor.Size = New System.Drawing.Size(536, 306)
        Me.Split_ModelInfor.SplitterDistance = 266
        Me.Split_ModelInfor.TabIndex = 0
        '
        'List_ModelInfor
        '
        Me.List_ModelInfor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.List_ModelInfor.GridLines = True
        Me.List_ModelInfor.Location = New System.Drawing.Point(-1, 25)
        Me.List_ModelInfor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.List_ModelInfor.Name = "List_ModelInfor"
        Me.List_ModelInfor.Size = New System.Drawing.Size(262, 282)
        Me.List_ModelInfor.TabIndex = 1
        Me.List_ModelInfor.UseCompatibleStateImageBehavior = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Model Information"
        '
        'List_ArranInfor
        '
        Me.List_ArranInfor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.List_ArranInfor.GridLines = True
        Me.List_ArranInfor.Location = New System.Drawing.Point(-3, 25)
        Me.List_ArranInfor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.List_ArranInfor.Name = "List_ArranInfor"
        Me.List_ArranInfor.Size = New System.Drawing.Size(269, 282)
        Me.List_ArranInfor.TabIndex = 2
        Me.List_ArranInfor.UseCompatibleStateImageBehavior = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Arrangement Information"
        '
        'Split_Left_Btm
        '
        Me.Split_Left_Btm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_Left_Btm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Left_Btm.Location = New System.Drawing.Point(0, 0)
        Me.Split_Left_Btm.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Split_Left_Btm.Name = "Split_Left_Btm"
        '
        'Split_Left_Btm.Panel1
        '
        Me.Split_Left_Btm.Panel1.Controls.Add(Me.Split_WaveData)
        '
        'Split_Left_Btm.Panel2
        '
        Me.Split_Left_Btm.Panel2.Controls.Add(Me.MathModelInfor)
        Me.Split_Left_Btm.Panel2.Controls.Add(Me.Label6)
        Me.Split_Left_Btm.Size = New System.Drawing.Size(810, 302)
        Me.Split_Left_Btm.SplitterDistance = 405
        Me.Split_Left_Btm.TabIndex = 0
        '
        'Split_WaveData
        '
        Me.Split_WaveData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_WaveData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_WaveData.Location = New System.Drawing.Point(0, 0)
        Me.Split_WaveData.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Split_WaveData.Name = "Split_WaveData"
        '
        'Split_WaveData.Panel1
        '
        Me.Split_WaveData.Panel1.Controls.Add(Me.List_WaveLgt)
        Me.Split_WaveData.Panel1.Controls.Add(Me.Label4)
        '
        'Split_WaveData.Panel2
        '
        Me.Split_WaveData.Panel2.Controls.Add(Me.Label5)
        Me.Split_WaveData.Panel2.Controls.Add(Me.List_WaveDirect)
        Me.Split_WaveData.Size = New System.Drawing.Size(405, 302)
        Me.Split_WaveData.SplitterDistance = 201
        Me.Split_WaveData.TabIndex = 0
        '
        'List_WaveLgt
        '
        Me.List_WaveLgt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.List_WaveLgt.GridLines = True
        Me.List_WaveLgt.Location = New System.Drawing.Point(3, 23)
        Me.List_WaveLgt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.List_WaveLgt.Name = "List_WaveLgt"
        Me.List_WaveLgt.Size = New System.Drawing.Size(194, 278)
        Me.List_WaveLgt.TabIndex = 3
        Me.List_WaveLgt.UseCompatibleStateImageBehavior = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Wave Particular"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Heading Angle"
        '
        'List_WaveDirect
        '
        Me.List_WaveDirect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.List_WaveDirect.GridLines = True
        Me.List_WaveDirect.Location = New System.Drawing.Point(3, 23)
        Me.List_WaveDirect.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.List_WaveDirect.Name = "List_WaveDirect"
        Me.List_WaveDirect.Size = New System.Drawing.Size(192, 278)
        Me.List_WaveDirect.TabIndex = 4
        Me.List_WaveDirect.UseCompatibleStateImageBehavior = False
        '
        'MathModelInfor
        '
        Me.MathModelInfor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MathModelInfor.Location = New System.Drawing.Point(4, 22)
        Me.MathModelInfor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MathModelInfor.Multiline = True
        Me.MathModelInfor.Name = "MathModelInfor"
        Me.MathModelInfor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MathModelInfor.Size = New System.Drawing.Size(394, 276)
        Me.MathModelInfor.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(122, 17)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Mathematic Model"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'Main_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1221, 642)
        Me.Controls.Add(Me.SplitCont_Btm)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "Main_Form"
        Me.Text = "Diffraction Main Form"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitCont_Btm.Panel1.ResumeLayout(False)
        Me.SplitCont_Btm.Panel1.PerformLayout()
        Me.SplitCont_Btm.Panel2.ResumeLayout(False)
        CType(Me.SplitCont_Btm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCont_Btm.ResumeLayout(False)
        Me.NoVisible.ResumeLayout(False)
        Me.NoVisible.PerformLayout()
        Me.GroupBox_ExeControl.ResumeLayout(False)
        Me.GroupBox_ExeControl.PerformLayout()
        Me.GroupBox_Input.ResumeLayout(False)
        Me.SplitContainer_Left.Panel1.ResumeLayout(False)
        Me.SplitContainer_Left.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_Left, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_Left.ResumeLayout(False)
        Me.SplitContainer_LeftUp.Panel1.ResumeLayout(False)
        Me.SplitContainer_LeftUp.Panel1.PerformLayout()
        Me.SplitContainer_LeftUp.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer_LeftUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_LeftUp.ResumeLayout(False)
        Me.GroupBox_Output.ResumeLayout(False)
        Me.GroupBox_Output.PerformLayout()
        Me.Split_ModelInfor.Panel1.ResumeLayout(False)
        Me.Split_ModelInfor.Panel1.PerformLayout()
        Me.Split_ModelInfor.Panel2.ResumeLayout(False)
        Me.Split_ModelInfor.Panel2.PerformLayout()
        CType(Me.Split_ModelInfor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_ModelInfor.ResumeLayout(False)
        Me.Split_Left_Btm.Panel1.ResumeLayout(False)
        Me.Split_Left_Btm.Panel2.ResumeLayout(False)
        Me.Split_Left_Btm.Panel2.PerformLayout()
        CType(Me.Split_Left_Btm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Left_Btm.ResumeLayout(False)
        Me.Split_WaveData.Panel1.ResumeLayout(False)
        Me.Split_WaveData.Panel1.PerformLayout()
        Me.Split_WaveData.Panel2.ResumeLayout(False)
        Me.Split_WaveData.Panel2.PerformLayout()
        CType(Me.Split_WaveData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_WaveData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

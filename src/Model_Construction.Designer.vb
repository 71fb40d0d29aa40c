Partial Class Model_Construction
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Model_Construction))
        Me.Split_Btm = New System.Windows.Forms.SplitContainer
        Me.Split_Left = New System.Windows.Forms.SplitContainer
        Me.GroupBox_ModelSel = New System.Windows.Forms.GroupBox
        Me.Shiphull = New System.Windows.Forms.RadioButton
        Me.SEMI_SUB = New System.Windows.Forms.RadioButton
        Me.CUBIT = New System.Windows.Forms.RadioButton
        Me.CYLINDER = New System.Windows.Forms.RadioButton
        Me.ELLIPSOID = New System.Windows.Forms.RadioButton
        Me.Btm_CloseForm = New System.Windows.Forms.Button
        Me.List_ModelCreated = New System.Windows.Forms.ListView
        Me.Btn_Generate_Off = New System.Windows.Forms.Button
        Me.Save_Model = New System.Windows.Forms.Button
        Me.Split_Right_Up = New System.Windows.Forms.SplitContainer
        Me.MainFormDraw = New System.Windows.Forms.PictureBox
        Me.Split_Right_Btm = New System.Windows.Forms.SplitContainer
        Me.EXP_DATA = New System.Windows.Forms.CheckBox
        Me.Post_Sway = New System.Windows.Forms.TextBox
        Me.Post_Surge = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.update_hydrosta = New System.Windows.Forms.Button
        Me.modify_hydrosta = New System.Windows.Forms.Button
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.EXP_CW = New System.Windows.Forms.TextBox
        Me.EXP_CB = New System.Windows.Forms.TextBox
        Me.EXP_Len = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.EXP_KXX = New System.Windows.Forms.TextBox
        Me.EXP_KYY = New System.Windows.Forms.TextBox
        Me.EXP_BRD = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.EXP_KZZ = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.OG_SEMI = New System.Windows.Forms.TextBox
        Me.EXP_WAREA = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Exp_Vol = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.EXP_GMT = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.EXP_GML = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage_Ellipsoid = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ELLIP_ZNUM = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ELLIP_YLENGTH = New System.Windows.Forms.TextBox
        Me.ELLIP_XNUM = New System.Windows.Forms.TextBox
        Me.ELLIP_XLENGTH = New System.Windows.Forms.TextBox
        Me.ELLIP_ZLENGTH = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage_Cylinder = New System.Windows.Forms.TabPage
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.CYLIN_ZNUM = New System.Windows.Forms.TextBox
        Me.CYLIN_XNUM = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.CYLIN_HEIGHT = New System.Windows.Forms.TextBox
        Me.CYLIN_RADIUS = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.CYLIN_BOTNUM = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TabPage_Semi = New System.Windows.Forms.TabPage
        Me.COL_NUM = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.PON_NUM = New System.Windows.Forms.TextBox
        Me.Semi_Draw = New System.Windows.Forms.Panel
        Me.Trans = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Col_Long = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Col_hgt = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Pon_hgt = New System.Windows.Forms.TextBox
        Me.Pont_HlfLgt = New System.Windows.Forms.TextBox
        Me.Col_Rad = New System.Windows.Forms.TextBox
        Me.Pont_Rad = New System.Windows.Forms.TextBox
        Me.TabPage_Ship = New System.Windows.Forms.TabPage
        Me.Ship_PanelFile_Btn = New System.Windows.Forms.Button
        Me.Ship_OffFile_Btn = New System.Windows.Forms.Button
        Me.Ship_PanelFile = New System.Windows.Forms.TextBox
        Me.Ship_OffSFile = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.HeadAngle = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        CType(Me.Split_Btm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Btm.Panel1.SuspendLayout()
        Me.Split_Btm.Panel2.SuspendLayout()
        Me.Split_Btm.SuspendLayout()
        CType(Me.Split_Left, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Left.Panel1.SuspendLayout()
        Me.Split_Left.Panel2.SuspendLayout()
        Me.Split_Left.SuspendLayout()
        Me.GroupBox_ModelSel.SuspendLayout()
        CType(Me.Split_Right_Up, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Right_Up.Panel1.SuspendLayout()
        Me.Split_Right_Up.Panel2.SuspendLayout()
        Me.Split_Right_Up.SuspendLayout()
        CType(Me.MainFormDraw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Split_Right_Btm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Right_Btm.Panel1.SuspendLayout()
        Me.Split_Right_Btm.Panel2.SuspendLayout()
        Me.Split_Right_Btm.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage_Ellipsoid.SuspendLayout()
        Me.TabPage_Cylinder.SuspendLayout()
        Me.TabPage_Semi.SuspendLayout()
        Me.Semi_Draw.SuspendLayout()
        Me.TabPage_Ship.SuspendLayout()
        Me.SuspendLayout()
        '
        'Split_Btm
        '
        Me.Split_Btm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_Btm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Btm.Location = New System.Drawing.Point(0, 0)
        Me.Split_Btm.Name = "Split_Btm"
        '
        'Split_Btm.Panel1
        '
        Me.Split_Btm.Panel1.Controls.Add(Me.Split_Left)
        '
        'Split_Btm.Panel2
        '
        Me.Split_Btm.Panel2.Controls.Add(Me.Split_Right_Up)
        Me.Split_Btm.Size = New System.Drawing.Size(1424, 649)
        Me.Split_Btm.SplitterDistance = 355
        Me.Split_Btm.TabIndex = 0
        '
        'Split_Left
        '
        Me.Split_Left.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_Left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Left.Location = New System.Drawing.Point(0, 0)
        Me.Split_Left.Name = "Split_Left"
        Me.Split_Left.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Left.Panel1
        '
        Me.Split_Left.Panel1.Controls.Add(Me.GroupBox_ModelSel)
        '
        'Split_Left.Panel2
        '
        Me.Split_Left.Panel2.Controls.Add(Me.Btm_CloseForm)
        Me.Split_Left.Panel2.Controls.Add(Me.List_ModelCreated)
        Me.Split_Left.Panel2.Controls.Add(Me.Btn_Generate_Off)
        Me.Split_Left.Panel2.Controls.Add(Me.Save_Model)
        Me.Split_Left.Size = New System.Drawing.Size(355, 649)
        Me.Split_Left.SplitterDistance = 110
        Me.Split_Left.TabIndex = 0
        '
        'GroupBox_ModelSel
        '
        Me.GroupBox_ModelSel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_ModelSel.Controls.Add(Me.Shiphull)
        Me.GroupBox_ModelSel.Controls.Add(Me.SEMI_SUB)
        Me.GroupBox_ModelSel.Controls.Add(Me.CUBIT)
        Me.GroupBox_ModelSel.Controls.Add(Me.CYLINDER)
        Me.GroupBox_ModelSel.Controls.Add(Me.ELLIPSOID)
        Me.GroupBox_ModelSel.Location = New System.Drawing.Point(4, 11)
        Me.GroupBox_ModelSel.Name = "GroupBox_ModelSel"
        Me.GroupBox_ModelSel.Size = New System.Drawing.Size(346, 75)
        Me.GroupBox_ModelSel.TabIndex = 4
        Me.GroupBox_ModelSel.TabStop = False
        Me.GroupBox_ModelSel.Text = "Type of Model"
        '
        'Shiphull
        '
        Me.Shiphull.AutoSize = True
        Me.Shiphull.Location = New System.Drawing.Point(96, 48)
        Me.Shiphull.Name = "Shiphull"
        Me.Shiphull.Size = New System.Drawing.Size(85, 21)
        Me.Shiphull.TabIndex = 4
        Me.Shiphull.Text = "Ship Hull"
        Me.Shiphull.UseVisualStyleBackColor = True
        '
        'SEMI_SUB
        '
        Me.SEMI_SUB.AutoSize = True
        Me.SEMI_SUB.Location = New System.Drawing.Point(96, 21)
        Me.SEMI_SUB.Name = "SEMI_SUB"
        Me.SEMI_SUB.Size = New System.Drawing.Size(143, 21)
        Me.SEMI_SUB.TabIndex = 3
        Me.SEMI_SUB.Text = "Semi-Submersible"
        Me.SEMI_SUB.UseVisualStyleBackColor = True
        '
        'CUBIT
        '
        Me.CUBIT.AutoSize = True
        Me.CUBIT.Enabled = False
        Me.CUBIT.Location = New System.Drawing.Point(254, 21)
        Me.CUBIT.Name = "CUBIT"
        Me.CUBIT.Size = New System.Drawing.Size(69, 21)
        Me.CUBIT.TabIndex = 2
        Me.CUBIT.Text = "CUBIT"
        Me.CUBIT.UseVisualStyleBackColor = True
        '
        'CYLINDER
        '
        Me.CYLINDER.AutoSize = True
        Me.CYLINDER.Location = New System.Drawing.Point(9, 44)
        Me.CYLINDER.Name = "CYLINDER"
        Me.CYLINDER.Size = New System.Drawing.Size(80, 21)
        Me.CYLINDER.TabIndex = 1
        Me.CYLINDER.Text = "Cylinder"
        Me.CYLINDER.UseVisualStyleBackColor = True
        '
        'ELLIPSOID
        '
        Me.ELLIPSOID.AutoSize = True
        Me.ELLIPSOID.Checked = True
        Me.ELLIPSOID.Location = New System.Drawing.Point(9, 21)
        Me.ELLIPSOID.Name = "ELLIPSOID"
        Me.ELLIPSOID.Size = New System.Drawing.Size(81, 21)
        Me.ELLIPSOID.TabIndex = 0
        Me.ELLIPSOID.TabStop = True
        Me.ELLIPSOID.Text = "Ellipsoid"
        Me.ELLIPSOID.UseVisualStyleBackColor = True
        '
        'Btm_CloseForm
        '
        Me.Btm_CloseForm.Location = New System.Drawing.Point(13, 478)
        Me.Btm_CloseForm.Name = "Btm_CloseForm"
        Me.Btm_CloseForm.Size = New System.Drawing.Size(328, 44)
        Me.Btm_CloseForm.TabIndex = 3
        Me.Btm_CloseForm.Text = "Save Model and Close"
        Me.Btm_CloseForm.UseVisualStyleBackColor = True
        '
        'List_ModelCreated
        '
        Me.List_ModelCreated.Location = New System.Drawing.Point(13, 113)
        Me.List_ModelCreated.Name = "List_ModelCreated"
        Me.List_ModelCreated.Size = New System.Drawing.Size(328, 280)
        Me.List_ModelCreated.TabIndex = 2
        Me.List_ModelCreated.UseCompatibleStateImageBehavior = False
        '
        'Btn_Generate_Off
        '
        Me.Btn_Generate_Off.Location = New System.Drawing.Point(11, 5)
        Me.Btn_Generate_Off.Name = "Btn_Generate_Off"
        Me.Btn_Generate_Off.Size = New System.Drawing.Size(330, 44)
        Me.Btn_Generate_Off.TabIndex = 1
        Me.Btn_Generate_Off.Text = "Generate Model"
        Me.Btn_Generate_Off.UseVisualStyleBackColor = True
        '
        'Save_Model
        '
        Me.Save_Model.Location = New System.Drawing.Point(11, 55)
        Me.Save_Model.Name = "Save_Model"
        Me.Save_Model.Size = New System.Drawing.Size(330, 44)
        Me.Save_Model.TabIndex = 0
        Me.Save_Model.Text = "Save Model to List"
        Me.Save_Model.UseVisualStyleBackColor = True
        '
        'Split_Right_Up
        '
        Me.Split_Right_Up.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_Right_Up.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Right_Up.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.Split_Right_Up.Location = New System.Drawing.Point(0, 0)
        Me.Split_Right_Up.Name = "Split_Right_Up"
        Me.Split_Right_Up.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Right_Up.Panel1
        '
        Me.Split_Right_Up.Panel1.Controls.Add(Me.MainFormDraw)
        '
        'Split_Right_Up.Panel2
        '
        Me.Split_Right_Up.Panel2.Controls.Add(Me.Split_Right_Btm)
        Me.Split_Right_Up.Size = New System.Drawing.Size(1065, 649)
        Me.Split_Right_Up.SplitterDistance = 61
        Me.Split_Right_Up.TabIndex = 0
        '
        'MainFormDraw
        '
        Me.MainFormDraw.BackColor = System.Drawing.Color.Transparent
        Me.MainFormDraw.BackgroundImage = My.Resources.Resources.backpic2
        Me.MainFormDraw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MainFormDraw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainFormDraw.Location = New System.Drawing.Point(0, 0)
        Me.MainFormDraw.Name = "MainFormDraw"
        Me.MainFormDraw.Size = New System.Drawing.Size(1063, 59)
        Me.MainFormDraw.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MainFormDraw.TabIndex = 35
        Me.MainFormDraw.TabStop = False
        '
        'Split_Right_Btm
        '
        Me.Split_Right_Btm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Right_Btm.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Right_Btm.Location = New System.Drawing.Point(0, 0)
        Me.Split_Right_Btm.Name = "Split_Right_Btm"
        '
        'Split_Right_Btm.Panel1
        '
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.HeadAngle)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label21)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_DATA)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Post_Sway)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Post_Surge)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label9)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label11)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label3)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.update_hydrosta)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.modify_hydrosta)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label37)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label61)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label44)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_CW)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_CB)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_Len)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label46)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_KXX)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_KYY)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_BRD)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label38)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label47)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_KZZ)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label43)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label39)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.OG_SEMI)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_WAREA)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label45)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label42)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Exp_Vol)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label41)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_GMT)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.Label40)
        Me.Split_Right_Btm.Panel1.Controls.Add(Me.EXP_GML)
        '
        'Split_Right_Btm.Panel2
        '
        Me.Split_Right_Btm.Panel2.Controls.Add(Me.TabControl1)
        Me.Split_Right_Btm.Size = New System.Drawing.Size(1063, 582)
        Me.Split_Right_Btm.SplitterDistance = 235
        Me.Split_Right_Btm.TabIndex = 0
        '
        'EXP_DATA
        '
        Me.EXP_DATA.AutoSize = True
        Me.EXP_DATA.Checked = True
        Me.EXP_DATA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EXP_DATA.Location = New System.Drawing.Point(4, 23)
        Me.EXP_DATA.Name = "EXP_DATA"
        Me.EXP_DATA.Size = New System.Drawing.Size(135, 38)
        Me.EXP_DATA.TabIndex = 50
        Me.EXP_DATA.Text = "Custom Input " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hydrostatic Data"
        Me.EXP_DATA.UseVisualStyleBackColor = True
        '
        'Post_Sway
        '
        Me.Post_Sway.Location = New System.Drawing.Point(144, 527)
        Me.Post_Sway.Name = "Post_Sway"
        Me.Post_Sway.Size = New System.Drawing.Size(83, 22)
        Me.Post_Sway.TabIndex = 79
        Me.Post_Sway.Text = "0"
        Me.Post_Sway.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Post_Surge
        '
        Me.Post_Surge.Location = New System.Drawing.Point(146, 499)
        Me.Post_Surge.Name = "Post_Surge"
        Me.Post_Surge.Size = New System.Drawing.Size(83, 22)
        Me.Post_Surge.TabIndex = 78
        Me.Post_Surge.Text = "0"
        Me.Post_Surge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(0, 530)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 17)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "Initial Sway Position"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1, 504)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 17)
        Me.Label11.TabIndex = 76
        Me.Label11.Text = "Initial Surge Position"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 17)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Hydrostatic Particular"
        '
        'update_hydrosta
        '
        Me.update_hydrosta.Enabled = False
        Me.update_hydrosta.Location = New System.Drawing.Point(144, 435)
        Me.update_hydrosta.Name = "update_hydrosta"
        Me.update_hydrosta.Size = New System.Drawing.Size(86, 29)
        Me.update_hydrosta.TabIndex = 73
        Me.update_hydrosta.Text = "Update"
        Me.update_hydrosta.UseVisualStyleBackColor = True
        '
        'modify_hydrosta
        '
        Me.modify_hydrosta.Location = New System.Drawing.Point(7, 435)
        Me.modify_hydrosta.Name = "modify_hydrosta"
        Me.modify_hydrosta.Size = New System.Drawing.Size(86, 29)
        Me.modify_hydrosta.TabIndex = 74
        Me.modify_hydrosta.Text = "Modify"
        Me.modify_hydrosta.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 188)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 17)
        Me.Label37.TabIndex = 51
        Me.Label37.Text = "KXX"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(6, 272)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(110, 34)
        Me.Label61.TabIndex = 30
        Me.Label61.Text = "CG From Draft " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(+ve Downward)"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(6, 76)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(36, 17)
        Me.Label44.TabIndex = 65
        Me.Label44.Text = "LOA"
        '
        'EXP_CW
        '
        Me.EXP_CW.Enabled = False
        Me.EXP_CW.Location = New System.Drawing.Point(147, 157)
        Me.EXP_CW.Name = "EXP_CW"
        Me.EXP_CW.Size = New System.Drawing.Size(83, 22)
        Me.EXP_CW.TabIndex = 72
        Me.EXP_CW.Text = "0.08969"
        Me.EXP_CW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_CB
        '
        Me.EXP_CB.Enabled = False
        Me.EXP_CB.Location = New System.Drawing.Point(147, 129)
        Me.EXP_CB.Name = "EXP_CB"
        Me.EXP_CB.Size = New System.Drawing.Size(83, 22)
        Me.EXP_CB.TabIndex = 71
        Me.EXP_CB.Text = "0.21875"
        Me.EXP_CB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_Len
        '
        Me.EXP_Len.Enabled = False
        Me.EXP_Len.Location = New System.Drawing.Point(147, 73)
        Me.EXP_Len.Name = "EXP_Len"
        Me.EXP_Len.Size = New System.Drawing.Size(83, 22)
        Me.EXP_Len.TabIndex = 66
        Me.EXP_Len.Text = "0.954"
        Me.EXP_Len.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(6, 160)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(30, 17)
        Me.Label46.TabIndex = 70
        Me.Label46.Text = "CW"
        '
        'EXP_KXX
        '
        Me.EXP_KXX.Enabled = False
        Me.EXP_KXX.Location = New System.Drawing.Point(147, 185)
        Me.EXP_KXX.Name = "EXP_KXX"
        Me.EXP_KXX.Size = New System.Drawing.Size(83, 22)
        Me.EXP_KXX.TabIndex = 52
        Me.EXP_KXX.Text = "0.452"
        Me.EXP_KXX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_KYY
        '
        Me.EXP_KYY.Enabled = False
        Me.EXP_KYY.Location = New System.Drawing.Point(147, 213)
        Me.EXP_KYY.Name = "EXP_KYY"
        Me.EXP_KYY.Size = New System.Drawing.Size(83, 22)
        Me.EXP_KYY.TabIndex = 54
        Me.EXP_KYY.Text = "0.385"
        Me.EXP_KYY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_BRD
        '
        Me.EXP_BRD.Enabled = False
        Me.EXP_BRD.Location = New System.Drawing.Point(147, 101)
        Me.EXP_BRD.Name = "EXP_BRD"
        Me.EXP_BRD.Size = New System.Drawing.Size(83, 22)
        Me.EXP_BRD.TabIndex = 68
        Me.EXP_BRD.Text = "0.190"
        Me.EXP_BRD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(7, 216)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(35, 17)
        Me.Label38.TabIndex = 53
        Me.Label38.Text = "KYY"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 132)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(26, 17)
        Me.Label47.TabIndex = 69
        Me.Label47.Text = "CB"
        '
        'EXP_KZZ
        '
        Me.EXP_KZZ.Enabled = False
        Me.EXP_KZZ.Location = New System.Drawing.Point(147, 241)
        Me.EXP_KZZ.Name = "EXP_KZZ"
        Me.EXP_KZZ.Size = New System.Drawing.Size(83, 22)
        Me.EXP_KZZ.TabIndex = 56
        Me.EXP_KZZ.Text = "0.5"
        Me.EXP_KZZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(4, 402)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(58, 17)
        Me.Label43.TabIndex = 63
        Me.Label43.Text = "WAREA"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 244)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(35, 17)
        Me.Label39.TabIndex = 55
        Me.Label39.Text = "KZZ"
        '
        'OG_SEMI
        '
        Me.OG_SEMI.Location = New System.Drawing.Point(147, 269)
        Me.OG_SEMI.Name = "OG_SEMI"
        Me.OG_SEMI.Size = New System.Drawing.Size(83, 22)
        Me.OG_SEMI.TabIndex = 49
        Me.OG_SEMI.Text = "0.131"
        Me.OG_SEMI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EXP_WAREA
        '
        Me.EXP_WAREA.Enabled = False
        Me.EXP_WAREA.Location = New System.Drawing.Point(147, 399)
        Me.EXP_WAREA.Name = "EXP_WAREA"
        Me.EXP_WAREA.Size = New System.Drawing.Size(83, 22)
        Me.EXP_WAREA.TabIndex = 64
        Me.EXP_WAREA.Text = "0.035"
        Me.EXP_WAREA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(6, 104)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(37, 17)
        Me.Label45.TabIndex = 67
        Me.Label45.Text = "BRD"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 374)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(36, 17)
        Me.Label42.TabIndex = 61
        Me.Label42.Text = "VOL"
        '
        'Exp_Vol
        '
        Me.Exp_Vol.Enabled = False
        Me.Exp_Vol.Location = New System.Drawing.Point(147, 371)
        Me.Exp_Vol.Name = "Exp_Vol"
        Me.Exp_Vol.Size = New System.Drawing.Size(83, 22)
        Me.Exp_Vol.TabIndex = 62
        Me.Exp_Vol.Text = "0.020955"
        Me.Exp_Vol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(7, 346)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(39, 17)
        Me.Label41.TabIndex = 59
        Me.Label41.Text = "GMT"
        '
        'EXP_GMT
        '
        Me.EXP_GMT.Enabled = False
        Me.EXP_GMT.Location = New System.Drawing.Point(147, 343)
        Me.EXP_GMT.Name = "EXP_GMT"
        Me.EXP_GMT.Size = New System.Drawing.Size(83, 22)
        Me.EXP_GMT.TabIndex = 60
        Me.EXP_GMT.Text = "-0.041"
        Me.EXP_GMT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(6, 318)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(38, 17)
        Me.Label40.TabIndex = 57
        Me.Label40.Text = "GML"
        '
        'EXP_GML
        '
        Me.EXP_GML.Enabled = False
        Me.EXP_GML.Location = New System.Drawing.Point(147, 315)
        Me.EXP_GML.Name = "EXP_GML"
        Me.EXP_GML.Size = New System.Drawing.Size(83, 22)
        Me.EXP_GML.TabIndex = 58
        Me.EXP_GML.Text = "-0.058"
        Me.EXP_GML.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage_Ellipsoid)
        Me.TabControl1.Controls.Add(Me.TabPage_Cylinder)
        Me.TabControl1.Controls.Add(Me.TabPage_Semi)
        Me.TabControl1.Controls.Add(Me.TabPage_Ship)
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(818, 579)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage_Ellipsoid
        '
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label1)
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label5)
        Me.TabPage_Ellipsoid.Controls.Add(Me.ELLIP_ZNUM)
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label8)
        Me.TabPage_Ellipsoid.Controls.Add(Me.ELLIP_YLENGTH)
        Me.TabPage_Ellipsoid.Controls.Add(Me.ELLIP_XNUM)
        Me.TabPage_Ellipsoid.Controls.Add(Me.ELLIP_XLENGTH)
        Me.TabPage_Ellipsoid.Controls.Add(Me.ELLIP_ZLENGTH)
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label6)
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label2)
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label4)
        Me.TabPage_Ellipsoid.Controls.Add(Me.Label7)
        Me.TabPage_Ellipsoid.Location = New System.Drawing.Point(4, 25)
        Me.TabPage_Ellipsoid.Name = "TabPage_Ellipsoid"
        Me.TabPage_Ellipsoid.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Ellipsoid.Size = New System.Drawing.Size(810, 550)
        Me.TabPage_Ellipsoid.TabIndex = 0
        Me.TabPage_Ellipsoid.Text = "Ellipsoid"
        Me.TabPage_Ellipsoid.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 134)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "NUMBER DEVISION IN:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 17)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "HALF LENGTH IN:"
        '
        'ELLIP_ZNUM
        '
        Me.ELLIP_ZNUM.Location = New System.Drawing.Point(201, 182)
        Me.ELLIP_ZNUM.Name = "ELLIP_ZNUM"
        Me.ELLIP_ZNUM.Size = New System.Drawing.Size(120, 22)
        Me.ELLIP_ZNUM.TabIndex = 12
        Me.ELLIP_ZNUM.Text = "15"
        Me.ELLIP_ZNUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(57, 89)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 17)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Z-DIRECTION"
        '
        'ELLIP_YLENGTH
        '
        Me.ELLIP_YLENGTH.Location = New System.Drawing.Point(201, 61)
        Me.ELLIP_YLENGTH.Name = "ELLIP_YLENGTH"
        Me.ELLIP_YLENGTH.Size = New System.Drawing.Size(116, 22)
        Me.ELLIP_YLENGTH.TabIndex = 14
        Me.ELLIP_YLENGTH.Text = "0.500"
        Me.ELLIP_YLENGTH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ELLIP_XNUM
        '
        Me.ELLIP_XNUM.Location = New System.Drawing.Point(201, 154)
        Me.ELLIP_XNUM.Name = "ELLIP_XNUM"
        Me.ELLIP_XNUM.Size = New System.Drawing.Size(120, 22)
        Me.ELLIP_XNUM.TabIndex = 1
        Me.ELLIP_XNUM.Text = "20"
        Me.ELLIP_XNUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ELLIP_XLENGTH
        '
        Me.ELLIP_XLENGTH.Location = New System.Drawing.Point(201, 33)
        Me.ELLIP_XLENGTH.Name = "ELLIP_XLENGTH"
        Me.ELLIP_XLENGTH.Size = New System.Drawing.Size(116, 22)
        Me.ELLIP_XLENGTH.TabIndex = 13
        Me.ELLIP_XLENGTH.Text = "1.000"
        Me.ELLIP_XLENGTH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ELLIP_ZLENGTH
        '
        Me.ELLIP_ZLENGTH.Location = New System.Drawing.Point(201, 89)
        Me.ELLIP_ZLENGTH.Name = "ELLIP_ZLENGTH"
        Me.ELLIP_ZLENGTH.Size = New System.Drawing.Size(116, 22)
        Me.ELLIP_ZLENGTH.TabIndex = 15
        Me.ELLIP_ZLENGTH.Text = "0.400"
        Me.ELLIP_ZLENGTH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(57, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 17)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "X-DIRECTION"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(57, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "X-DIRECTION"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(57, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Z-DIRECTION"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(57, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 17)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Y-DIRECTION"
        '
        'TabPage_Cylinder
        '
        Me.TabPage_Cylinder.Controls.Add(Me.Label18)
        Me.TabPage_Cylinder.Controls.Add(Me.Label14)
        Me.TabPage_Cylinder.Controls.Add(Me.CYLIN_ZNUM)
        Me.TabPage_Cylinder.Controls.Add(Me.CYLIN_XNUM)
        Me.TabPage_Cylinder.Controls.Add(Me.Label16)
        Me.TabPage_Cylinder.Controls.Add(Me.CYLIN_HEIGHT)
        Me.TabPage_Cylinder.Controls.Add(Me.CYLIN_RADIUS)
        Me.TabPage_Cylinder.Controls.Add(Me.Label20)
        Me.TabPage_Cylinder.Controls.Add(Me.CYLIN_BOTNUM)
        Me.TabPage_Cylinder.Controls.Add(Me.Label19)
        Me.TabPage_Cylinder.Controls.Add(Me.Label17)
        Me.TabPage_Cylinder.Controls.Add(Me.Label15)
        Me.TabPage_Cylinder.Location = New System.Drawing.Point(4, 25)
        Me.TabPage_Cylinder.Name = "TabPage_Cylinder"
        Me.TabPage_Cylinder.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Cylinder.Size = New System.Drawing.Size(810, 550)
        Me.TabPage_Cylinder.TabIndex = 1
        Me.TabPage_Cylinder.Text = "Cylinder"
        Me.TabPage_Cylinder.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(125, 17)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "HALF LENGTH IN:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 141)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(156, 17)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "NUMBER DEVISION IN:"
        '
        'CYLIN_ZNUM
        '
        Me.CYLIN_ZNUM.Location = New System.Drawing.Point(201, 189)
        Me.CYLIN_ZNUM.Name = "CYLIN_ZNUM"
        Me.CYLIN_ZNUM.Size = New System.Drawing.Size(111, 22)
        Me.CYLIN_ZNUM.TabIndex = 24
        Me.CYLIN_ZNUM.Text = "20"
        Me.CYLIN_ZNUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CYLIN_XNUM
        '
        Me.CYLIN_XNUM.Location = New System.Drawing.Point(201, 161)
        Me.CYLIN_XNUM.Name = "CYLIN_XNUM"
        Me.CYLIN_XNUM.Size = New System.Drawing.Size(111, 22)
        Me.CYLIN_XNUM.TabIndex = 16
        Me.CYLIN_XNUM.Text = "15"
        Me.CYLIN_XNUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(57, 192)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(96, 17)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "Z-DIRECTION"
        '
        'CYLIN_HEIGHT
        '
        Me.CYLIN_HEIGHT.Location = New System.Drawing.Point(203, 37)
        Me.CYLIN_HEIGHT.Name = "CYLIN_HEIGHT"
        Me.CYLIN_HEIGHT.Size = New System.Drawing.Size(119, 22)
        Me.CYLIN_HEIGHT.TabIndex = 27
        Me.CYLIN_HEIGHT.Text = "0.2901"
        Me.CYLIN_HEIGHT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CYLIN_RADIUS
        '
        Me.CYLIN_RADIUS.Location = New System.Drawing.Point(203, 6)
        Me.CYLIN_RADIUS.Name = "CYLIN_RADIUS"
        Me.CYLIN_RADIUS.Size = New System.Drawing.Size(119, 22)
        Me.CYLIN_RADIUS.TabIndex = 25
        Me.CYLIN_RADIUS.Text = "0.5091"
        Me.CYLIN_RADIUS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(57, 220)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 17)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "BOTTOM "
        '
        'CYLIN_BOTNUM
        '
        Me.CYLIN_BOTNUM.Location = New System.Drawing.Point(201, 217)
        Me.CYLIN_BOTNUM.Name = "CYLIN_BOTNUM"
        Me.CYLIN_BOTNUM.Size = New System.Drawing.Size(111, 22)
        Me.CYLIN_BOTNUM.TabIndex = 29
        Me.CYLIN_BOTNUM.Text = "15"
        Me.CYLIN_BOTNUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(138, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 17)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "RADIUS"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 37)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 17)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "DRAUGHT"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(57, 164)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 17)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "X-DIRECTION"
        '
        'TabPage_Semi
        '
        Me.TabPage_Semi.Controls.Add(Me.COL_NUM)
        Me.TabPage_Semi.Controls.Add(Me.Label35)
        Me.TabPage_Semi.Controls.Add(Me.Label34)
        Me.TabPage_Semi.Controls.Add(Me.PON_NUM)
        Me.TabPage_Semi.Controls.Add(Me.Semi_Draw)
        Me.TabPage_Semi.Location = New System.Drawing.Point(4, 25)
        Me.TabPage_Semi.Name = "TabPage_Semi"
        Me.TabPage_Semi.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Semi.Size = New System.Drawing.Size(810, 550)
        Me.TabPage_Semi.TabIndex = 2
        Me.TabPage_Semi.Text = "Semi-Submersible"
        Me.TabPage_Semi.UseVisualStyleBackColor = True
        '
        'COL_NUM
        '
        Me.COL_NUM.Enabled = False
        Me.COL_NUM.Location = New System.Drawing.Point(621, 86)
        Me.COL_NUM.Name = "COL_NUM"
        Me.COL_NUM.Size = New System.Drawing.Size(132, 22)
        Me.COL_NUM.TabIndex = 47
        Me.COL_NUM.Text = "4"
        Me.COL_NUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(618, 66)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(96, 17)
        Me.Label35.TabIndex = 46
        Me.Label35.Text = "NO. COLUMN"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(618, 21)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(108, 17)
        Me.Label34.TabIndex = 44
        Me.Label34.Text = "NO. PONTOON"
        '
        'PON_NUM
        '
        Me.PON_NUM.Enabled = False
        Me.PON_NUM.Location = New System.Drawing.Point(621, 41)
        Me.PON_NUM.Name = "PON_NUM"
        Me.PON_NUM.Size = New System.Drawing.Size(132, 22)
        Me.PON_NUM.TabIndex = 45
        Me.PON_NUM.Text = "2"
        Me.PON_NUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Semi_Draw
        '
        Me.Semi_Draw.BackgroundImage = CType(resources.GetObject("Semi_Draw.BackgroundImage"), System.Drawing.Image)
        Me.Semi_Draw.Controls.Add(Me.Trans)
        Me.Semi_Draw.Controls.Add(Me.Label10)
        Me.Semi_Draw.Controls.Add(Me.Col_Long)
        Me.Semi_Draw.Controls.Add(Me.Label49)
        Me.Semi_Draw.Controls.Add(Me.Col_hgt)
        Me.Semi_Draw.Controls.Add(Me.Label50)
        Me.Semi_Draw.Controls.Add(Me.Pon_hgt)
        Me.Semi_Draw.Controls.Add(Me.Pont_HlfLgt)
        Me.Semi_Draw.Controls.Add(Me.Col_Rad)
        Me.Semi_Draw.Controls.Add(Me.Pont_Rad)
        Me.Semi_Draw.Location = New System.Drawing.Point(6, 6)
        Me.Semi_Draw.Name = "Semi_Draw"
        Me.Semi_Draw.Size = New System.Drawing.Size(606, 538)
        Me.Semi_Draw.TabIndex = 7
        '
        'Trans
        '
        Me.Trans.Location = New System.Drawing.Point(493, 113)
        Me.Trans.Name = "Trans"
        Me.Trans.Size = New System.Drawing.Size(98, 22)
        Me.Trans.TabIndex = 31
        Me.Trans.Text = "0.3225"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(469, 93)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 17)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Column Trans. Lgt"
        '
        'Col_Long
        '
        Me.Col_Long.Location = New System.Drawing.Point(72, 362)
        Me.Col_Long.Name = "Col_Long"
        Me.Col_Long.Size = New System.Drawing.Size(69, 22)
        Me.Col_Long.TabIndex = 29
        Me.Col_Long.Text = "0.325571"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(490, 154)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(103, 17)
        Me.Label49.TabIndex = 28
        Me.Label49.Text = "Poonton Depth"
        '
        'Col_hgt
        '
        Me.Col_hgt.Location = New System.Drawing.Point(495, 54)
        Me.Col_hgt.Name = "Col_hgt"
        Me.Col_hgt.Size = New System.Drawing.Size(98, 22)
        Me.Col_hgt.TabIndex = 27
        Me.Col_hgt.Text = "0.149"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(494, 34)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(97, 17)
        Me.Label50.TabIndex = 26
        Me.Label50.Text = "Column Depth"
        '
        'Pon_hgt
        '
        Me.Pon_hgt.Location = New System.Drawing.Point(493, 174)
        Me.Pon_hgt.Name = "Pon_hgt"
        Me.Pon_hgt.Size = New System.Drawing.Size(98, 22)
        Me.Pon_hgt.TabIndex = 24
        Me.Pon_hgt.Text = "0.09"
        '
        'Pont_HlfLgt
        '
        Me.Pont_HlfLgt.Location = New System.Drawing.Point(390, 277)
        Me.Pont_HlfLgt.Name = "Pont_HlfLgt"
        Me.Pont_HlfLgt.Size = New System.Drawing.Size(68, 22)
        Me.Pont_HlfLgt.TabIndex = 25
        Me.Pont_HlfLgt.Text = "0.4765"
        '
        'Col_Rad
        '
        Me.Col_Rad.Location = New System.Drawing.Point(203, 292)
        Me.Col_Rad.Name = "Col_Rad"
        Me.Col_Rad.Size = New System.Drawing.Size(69, 22)
        Me.Col_Rad.TabIndex = 23
        Me.Col_Rad.Text = "0.07564"
        '
        'Pont_Rad
        '
        Me.Pont_Rad.Location = New System.Drawing.Point(46, 73)
        Me.Pont_Rad.Name = "Pont_Rad"
        Me.Pont_Rad.Size = New System.Drawing.Size(71, 22)
        Me.Pont_Rad.TabIndex = 22
        Me.Pont_Rad.Text = "0.095"
        '
        'TabPage_Ship
        '
        Me.TabPage_Ship.BackColor = System.Drawing.Color.Silver
        Me.TabPage_Ship.Controls.Add(Me.Ship_PanelFile_Btn)
        Me.TabPage_Ship.Controls.Add(Me.Ship_OffFile_Btn)
        Me.TabPage_Ship.Controls.Add(Me.Ship_PanelFile)
        Me.TabPage_Ship.Controls.Add(Me.Ship_OffSFile)
        Me.TabPage_Ship.Controls.Add(Me.Label13)
        Me.TabPage_Ship.Controls.Add(Me.Label12)
        Me.TabPage_Ship.Location = New System.Drawing.Point(4, 25)
        Me.TabPage_Ship.Name = "TabPage_Ship"
        Me.TabPage_Ship.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Ship.Size = New System.Drawing.Size(810, 550)
        Me.TabPage_Ship.TabIndex = 3
        Me.TabPage_Ship.Text = "Ship Hull"
        '
        'Ship_PanelFile_Btn
        '
        Me.Ship_PanelFile_Btn.Location = New System.Drawing.Point(670, 63)
        Me.Ship_PanelFile_Btn.Name = "Ship_PanelFile_Btn"
        Me.Ship_PanelFile_Btn.Size = New System.Drawing.Size(134, 40)
        Me.Ship_PanelFile_Btn.TabIndex = 5
        Me.Ship_PanelFile_Btn.Text = "Select Panel File"
        Me.Ship_PanelFile_Btn.UseVisualStyleBackColor = True
        '
        'Ship_OffFile_Btn
        '
        Me.Ship_OffFile_Btn.Location = New System.Drawing.Point(670, 5)
        Me.Ship_OffFile_Btn.Name = "Ship_OffFile_Btn"
        Me.Ship_OffFile_Btn.Size = New System.Drawing.Size(134, 40)
        Me.Ship_OffFile_Btn.TabIndex = 4
        Me.Ship_OffFile_Btn.Text = "Select Offset File"
        Me.Ship_OffFile_Btn.UseVisualStyleBackColor = True
        '
        'Ship_PanelFile
        '
        Me.Ship_PanelFile.Location = New System.Drawing.Point(201, 72)
        Me.Ship_PanelFile.Name = "Ship_PanelFile"
        Me.Ship_PanelFile.Size = New System.Drawing.Size(451, 22)
        Me.Ship_PanelFile.TabIndex = 3
        Me.Ship_PanelFile.Text = "C:\Users\User\Desktop\KVLCC2\panel.txt"
        '
        'Ship_OffSFile
        '
        Me.Ship_OffSFile.Location = New System.Drawing.Point(201, 14)
        Me.Ship_OffSFile.Name = "Ship_OffSFile"
        Me.Ship_OffSFile.Size = New System.Drawing.Size(451, 22)
        Me.Ship_OffSFile.TabIndex = 2
        Me.Ship_OffSFile.Text = "C:\Users\User\Desktop\KVLCC2\offset.txt"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(175, 17)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Panel File Get From Ansys"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(177, 17)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Offset File Get From Ansys"
        '
        'HeadAngle
        '
        Me.HeadAngle.Location = New System.Drawing.Point(146, 555)
        Me.HeadAngle.Name = "HeadAngle"
        Me.HeadAngle.Size = New System.Drawing.Size(83, 22)
        Me.HeadAngle.TabIndex = 81
        Me.HeadAngle.Text = "0"
        Me.HeadAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(2, 558)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 17)
        Me.Label21.TabIndex = 80
        Me.Label21.Text = "Heading Angle"
        '
        'Model_Construction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1424, 649)
        Me.Controls.Add(Me.Split_Btm)
        Me.Name = "Model_Construction"
        Me.Text = "Model_Construction"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Split_Btm.Panel1.ResumeLayout(False)
        Me.Split_Btm.Panel2.ResumeLayout(False)
        CType(Me.Split_Btm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Btm.ResumeLayout(False)
        Me.Split_Left.Panel1.ResumeLayout(False)
        Me.Split_Left.Panel2.ResumeLayout(False)
        CType(Me.Split_Left, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Left.ResumeLayout(False)
        Me.GroupBox_ModelSel.ResumeLayout(False)
        Me.GroupBox_ModelSel.PerformLayout()
        Me.Split_Right_Up.Panel1.ResumeLayout(False)
        Me.Split_Right_Up.Panel2.ResumeLayout(False)
        CType(Me.Split_Right_Up, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Right_Up.ResumeLayout(False)
        CType(Me.MainFormDraw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Right_Btm.Panel1.ResumeLayout(False)
        Me.Split_Right_Btm.Panel1.PerformLayout()
        Me.Split_Right_Btm.Panel2.ResumeLayout(False)
        CType(Me.Split_Right_Btm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Right_Btm.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_Ellipsoid.ResumeLayout(False)
        Me.TabPage_Ellipsoid.PerformLayout()
        Me.TabPage_Cylinder.ResumeLayout(False)
        Me.TabPage_Cylinder.PerformLayout()
        Me.TabPage_Semi.ResumeLayout(False)
        Me.TabPage_Semi.PerformLayout()
        Me.Semi_Draw.ResumeLayout(False)
        Me.Semi_Draw.PerformLayout()
        Me.TabPage_Ship.ResumeLayout(False)
        Me.TabPage_Ship.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rotation_Image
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
        Me.exit_Anima = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Random = New System.Windows.Forms.RadioButton()
        Me.Front = New System.Windows.Forms.RadioButton()
        Me.Side = New System.Windows.Forms.RadioButton()
        Me.TopView = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.full = New System.Windows.Forms.RadioButton()
        Me.half = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckFPSO_Surface = New System.Windows.Forms.CheckBox()
        Me.CheckFPSO_Line = New System.Windows.Forms.CheckBox()
        Me.TxtFPSO_Line = New System.Windows.Forms.TextBox()
        Me.TxtFPSO_Surface = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckShip_Surface = New System.Windows.Forms.CheckBox()
        Me.CheckShip_Line = New System.Windows.Forms.CheckBox()
        Me.TxtShip_Line = New System.Windows.Forms.TextBox()
        Me.TxtShip_Surface = New System.Windows.Forms.TextBox()
        Me.BtnUpdate = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CheckS_Bed = New System.Windows.Forms.CheckBox()
        Me.CheckF_Surface = New System.Windows.Forms.CheckBox()
        Me.CheckGuide = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.HScrollBarScaleUp = New System.Windows.Forms.HScrollBar()
        Me.LblXRotation = New System.Windows.Forms.Label()
        Me.HScrollBarXRotation = New System.Windows.Forms.HScrollBar()
        Me.LblYRotation = New System.Windows.Forms.Label()
        Me.LblZoom = New System.Windows.Forms.Label()
        Me.HScrollBarYRotation = New System.Windows.Forms.HScrollBar()
        Me.LblZRotation = New System.Windows.Forms.Label()
        Me.HScrollBarZRotation = New System.Windows.Forms.HScrollBar()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.X_Shift = New System.Windows.Forms.HScrollBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Y_Shift = New System.Windows.Forms.HScrollBar()
        Me.GroupBox6.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox7.SuspendLayout
        Me.SuspendLayout
        '
        'exit_Anima
        '
        Me.exit_Anima.BackColor = System.Drawing.Color.Red
        Me.exit_Anima.Font = New System.Drawing.Font("Times New Roman", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.exit_Anima.Location = New System.Drawing.Point(131, 472)
        Me.exit_Anima.Name = "exit_Anima"
        Me.exit_Anima.Size = New System.Drawing.Size(177, 43)
        Me.exit_Anima.TabIndex = 280
        Me.exit_Anima.Text = "EXIT"
        Me.exit_Anima.UseVisualStyleBackColor = false
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Random)
        Me.GroupBox6.Controls.Add(Me.Front)
        Me.GroupBox6.Controls.Add(Me.Side)
        Me.GroupBox6.Controls.Add(Me.TopView)
        Me.GroupBox6.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox6.Location = New System.Drawing.Point(132, 240)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Size = New System.Drawing.Size(176, 74)
        Me.GroupBox6.TabIndex = 279
        Me.GroupBox6.TabStop = false
        Me.GroupBox6.Text = "ViewPoint"
        '
        'Random
        '
        Me.Random.AutoSize = true
        Me.Random.Checked = true
        Me.Random.Location = New System.Drawing.Point(79, 47)
        Me.Random.Name = "Random"
        Me.Random.Size = New System.Drawing.Size(78, 21)
        Me.Random.TabIndex = 4
        Me.Random.TabStop = true
        Me.Random.Text = "Random"
        Me.Random.UseVisualStyleBackColor = true
        '
        'Front
        '
        Me.Front.AutoSize = true
        Me.Front.Location = New System.Drawing.Point(7, 47)
        Me.Front.Name = "Front"
        Me.Front.Size = New System.Drawing.Size(60, 21)
        Me.Front.TabIndex = 3
        Me.Front.Text = "Front"
        Me.Front.UseVisualStyleBackColor = true
        '
        'Side
        '
        Me.Side.AutoSize = true
        Me.Side.Location = New System.Drawing.Point(77, 23)
        Me.Side.Name = "Side"
        Me.Side.Size = New System.Drawing.Size(54, 21)
        Me.Side.TabIndex = 2
        Me.Side.Text = "Side"
        Me.Side.UseVisualStyleBackColor = true
        '
        'TopView
        '
        Me.TopView.AutoSize = true
        Me.TopView.Location = New System.Drawing.Point(7, 20)
        Me.TopView.Name = "TopView"
        Me.TopView.Size = New System.Drawing.Size(51, 21)
        Me.TopView.TabIndex = 0
        Me.TopView.Text = "Top"
        Me.TopView.UseVisualStyleBackColor = true
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.full)
        Me.GroupBox5.Controls.Add(Me.half)
        Me.GroupBox5.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox5.Location = New System.Drawing.Point(132, 383)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(176, 82)
        Me.GroupBox5.TabIndex = 278
        Me.GroupBox5.TabStop = false
        Me.GroupBox5.Text = "Mesh Selection"
        '
        'full
        '
        Me.full.AutoSize = true
        Me.full.Location = New System.Drawing.Point(2, 48)
        Me.full.Name = "full"
        Me.full.Size = New System.Drawing.Size(87, 21)
        Me.full.TabIndex = 1
        Me.full.Text = "Full Mesh"
        Me.full.UseVisualStyleBackColor = true
        '
        'half
        '
        Me.half.AutoSize = true
        Me.half.Checked = true
        Me.half.Location = New System.Drawing.Point(5, 21)
        Me.half.Name = "half"
        Me.half.Size = New System.Drawing.Size(106, 21)
        Me.half.TabIndex = 0
        Me.half.TabStop = true
        Me.half.Text = "Half Breadth"
        Me.half.UseVisualStyleBackColor = true
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckFPSO_Surface)
        Me.GroupBox3.Controls.Add(Me.CheckFPSO_Line)
        Me.GroupBox3.Controls.Add(Me.TxtFPSO_Line)
        Me.GroupBox3.Controls.Add(Me.TxtFPSO_Surface)
        Me.GroupBox3.Enabled = false
        Me.GroupBox3.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox3.Location = New System.Drawing.Point(4, 322)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(120, 82)
        Me.GroupBox3.TabIndex = 277
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Model 2"
        '
        'CheckFPSO_Surface
        '
        Me.CheckFPSO_Surface.AutoSize = true
        Me.CheckFPSO_Surface.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckFPSO_Surface.ForeColor = System.Drawing.Color.Black
        Me.CheckFPSO_Surface.Location = New System.Drawing.Point(7, 50)
        Me.CheckFPSO_Surface.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckFPSO_Surface.Name = "CheckFPSO_Surface"
        Me.CheckFPSO_Surface.Size = New System.Drawing.Size(74, 20)
        Me.CheckFPSO_Surface.TabIndex = 253
        Me.CheckFPSO_Surface.Text = "Surface"
        Me.CheckFPSO_Surface.UseVisualStyleBackColor = true
        '
        'CheckFPSO_Line
        '
        Me.CheckFPSO_Line.AutoSize = true
        Me.CheckFPSO_Line.Checked = true
        Me.CheckFPSO_Line.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckFPSO_Line.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckFPSO_Line.ForeColor = System.Drawing.Color.Black
        Me.CheckFPSO_Line.Location = New System.Drawing.Point(7, 23)
        Me.CheckFPSO_Line.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckFPSO_Line.Name = "CheckFPSO_Line"
        Me.CheckFPSO_Line.Size = New System.Drawing.Size(60, 20)
        Me.CheckFPSO_Line.TabIndex = 252
        Me.CheckFPSO_Line.Text = "Lines"
        Me.CheckFPSO_Line.UseVisualStyleBackColor = true
        '
        'TxtFPSO_Line
        '
        Me.TxtFPSO_Line.BackColor = System.Drawing.Color.Blue
        Me.TxtFPSO_Line.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtFPSO_Line.Location = New System.Drawing.Point(87, 21)
        Me.TxtFPSO_Line.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtFPSO_Line.Name = "TxtFPSO_Line"
        Me.TxtFPSO_Line.Size = New System.Drawing.Size(25, 23)
        Me.TxtFPSO_Line.TabIndex = 254
        '
        'TxtFPSO_Surface
        '
        Me.TxtFPSO_Surface.BackColor = System.Drawing.Color.Blue
        Me.TxtFPSO_Surface.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtFPSO_Surface.Location = New System.Drawing.Point(87, 48)
        Me.TxtFPSO_Surface.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtFPSO_Surface.Name = "TxtFPSO_Surface"
        Me.TxtFPSO_Surface.Size = New System.Drawing.Size(25, 23)
        Me.TxtFPSO_Surface.TabIndex = 255
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckShip_Surface)
        Me.GroupBox1.Controls.Add(Me.CheckShip_Line)
        Me.GroupBox1.Controls.Add(Me.TxtShip_Line)
        Me.GroupBox1.Controls.Add(Me.TxtShip_Surface)
        Me.GroupBox1.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox1.Location = New System.Drawing.Point(4, 240)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(120, 74)
        Me.GroupBox1.TabIndex = 276
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Model 1"
        '
        'CheckShip_Surface
        '
        Me.CheckShip_Surface.AutoSize = true
        Me.CheckShip_Surface.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckShip_Surface.ForeColor = System.Drawing.Color.Black
        Me.CheckShip_Surface.Location = New System.Drawing.Point(7, 50)
        Me.CheckShip_Surface.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckShip_Surface.Name = "CheckShip_Surface"
        Me.CheckShip_Surface.Size = New System.Drawing.Size(74, 20)
        Me.CheckShip_Surface.TabIndex = 253
        Me.CheckShip_Surface.Text = "Surface"
        Me.CheckShip_Surface.UseVisualStyleBackColor = true
        '
        'CheckShip_Line
        '
        Me.CheckShip_Line.AutoSize = true
        Me.CheckShip_Line.Checked = true
        Me.CheckShip_Line.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckShip_Line.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckShip_Line.ForeColor = System.Drawing.Color.Black
        Me.CheckShip_Line.Location = New System.Drawing.Point(7, 23)
        Me.CheckShip_Line.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckShip_Line.Name = "CheckShip_Line"
        Me.CheckShip_Line.Size = New System.Drawing.Size(60, 20)
        Me.CheckShip_Line.TabIndex = 252
        Me.CheckShip_Line.Text = "Lines"
        Me.CheckShip_Line.UseVisualStyleBackColor = true
        '
        'TxtShip_Line
        '
        Me.TxtShip_Line.BackColor = System.Drawing.Color.Black
        Me.TxtShip_Line.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtShip_Line.Location = New System.Drawing.Point(87, 21)
        Me.TxtShip_Line.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtShip_Line.Name = "TxtShip_Line"
        Me.TxtShip_Line.Size = New System.Drawing.Size(25, 23)
        Me.TxtShip_Line.TabIndex = 254
        '
        'TxtShip_Surface
        '
        Me.TxtShip_Surface.BackColor = System.Drawing.Color.Turquoise
        Me.TxtShip_Surface.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TxtShip_Surface.Location = New System.Drawing.Point(87, 48)
        Me.TxtShip_Surface.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtShip_Surface.Name = "TxtShip_Surface"
        Me.TxtShip_Surface.Size = New System.Drawing.Size(25, 23)
        Me.TxtShip_Surface.TabIndex = 255
        '
        'BtnUpdate
        '
        Me.BtnUpdate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.BtnUpdate.ForeColor = System.Drawing.Color.Lime
        Me.BtnUpdate.Location = New System.Drawing.Point(132, 323)
        Me.BtnUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(176, 53)
        Me.BtnUpdate.TabIndex = 275
        Me.BtnUpdate.UseVisualStyleBackColor = true
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox4.Controls.Add(Me.CheckS_Bed)
        Me.GroupBox4.Controls.Add(Me.CheckF_Surface)
        Me.GroupBox4.Controls.Add(Me.CheckGuide)
        Me.GroupBox4.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox4.Location = New System.Drawing.Point(4, 417)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(120, 90)
        Me.GroupBox4.TabIndex = 274
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Guides"
        '
        'CheckS_Bed
        '
        Me.CheckS_Bed.AutoSize = true
        Me.CheckS_Bed.Enabled = false
        Me.CheckS_Bed.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckS_Bed.ForeColor = System.Drawing.Color.Black
        Me.CheckS_Bed.Location = New System.Drawing.Point(13, 66)
        Me.CheckS_Bed.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckS_Bed.Name = "CheckS_Bed"
        Me.CheckS_Bed.Size = New System.Drawing.Size(75, 20)
        Me.CheckS_Bed.TabIndex = 254
        Me.CheckS_Bed.Text = "Sea Bed"
        Me.CheckS_Bed.UseVisualStyleBackColor = true
        '
        'CheckF_Surface
        '
        Me.CheckF_Surface.AutoSize = true
        Me.CheckF_Surface.Enabled = false
        Me.CheckF_Surface.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckF_Surface.ForeColor = System.Drawing.Color.Black
        Me.CheckF_Surface.Location = New System.Drawing.Point(13, 42)
        Me.CheckF_Surface.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckF_Surface.Name = "CheckF_Surface"
        Me.CheckF_Surface.Size = New System.Drawing.Size(82, 20)
        Me.CheckF_Surface.TabIndex = 253
        Me.CheckF_Surface.Text = "Free.surf"
        Me.CheckF_Surface.UseVisualStyleBackColor = true
        '
        'CheckGuide
        '
        Me.CheckGuide.AutoSize = true
        Me.CheckGuide.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CheckGuide.ForeColor = System.Drawing.Color.Black
        Me.CheckGuide.Location = New System.Drawing.Point(13, 18)
        Me.CheckGuide.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckGuide.Name = "CheckGuide"
        Me.CheckGuide.Size = New System.Drawing.Size(63, 20)
        Me.CheckGuide.TabIndex = 252
        Me.CheckGuide.Text = "Guide"
        Me.CheckGuide.UseVisualStyleBackColor = true
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.HScrollBarScaleUp)
        Me.GroupBox2.Controls.Add(Me.LblXRotation)
        Me.GroupBox2.Controls.Add(Me.HScrollBarXRotation)
        Me.GroupBox2.Controls.Add(Me.LblYRotation)
        Me.GroupBox2.Controls.Add(Me.LblZoom)
        Me.GroupBox2.Controls.Add(Me.HScrollBarYRotation)
        Me.GroupBox2.Controls.Add(Me.LblZRotation)
        Me.GroupBox2.Controls.Add(Me.HScrollBarZRotation)
        Me.GroupBox2.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox2.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(304, 150)
        Me.GroupBox2.TabIndex = 273
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Rotation"
        '
        'HScrollBarScaleUp
        '
        Me.HScrollBarScaleUp.LargeChange = 1
        Me.HScrollBarScaleUp.Location = New System.Drawing.Point(123, 113)
        Me.HScrollBarScaleUp.Maximum = 0
        Me.HScrollBarScaleUp.Name = "HScrollBarScaleUp"
        Me.HScrollBarScaleUp.Size = New System.Drawing.Size(157, 21)
        Me.HScrollBarScaleUp.TabIndex = 253
        '
        'LblXRotation
        '
        Me.LblXRotation.AutoSize = true
        Me.LblXRotation.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblXRotation.Location = New System.Drawing.Point(7, 26)
        Me.LblXRotation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblXRotation.Name = "LblXRotation"
        Me.LblXRotation.Size = New System.Drawing.Size(75, 16)
        Me.LblXRotation.TabIndex = 78
        Me.LblXRotation.Text = "X-Direction"
        '
        'HScrollBarXRotation
        '
        Me.HScrollBarXRotation.LargeChange = 1
        Me.HScrollBarXRotation.Location = New System.Drawing.Point(123, 21)
        Me.HScrollBarXRotation.Maximum = 0
        Me.HScrollBarXRotation.Name = "HScrollBarXRotation"
        Me.HScrollBarXRotation.Size = New System.Drawing.Size(157, 21)
        Me.HScrollBarXRotation.TabIndex = 247
        '
        'LblYRotation
        '
        Me.LblYRotation.AutoSize = true
        Me.LblYRotation.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblYRotation.Location = New System.Drawing.Point(7, 57)
        Me.LblYRotation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblYRotation.Name = "LblYRotation"
        Me.LblYRotation.Size = New System.Drawing.Size(72, 16)
        Me.LblYRotation.TabIndex = 88
        Me.LblYRotation.Text = "Y-Direction"
        '
        'LblZoom
        '
        Me.LblZoom.AutoSize = true
        Me.LblZoom.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblZoom.Location = New System.Drawing.Point(7, 118)
        Me.LblZoom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblZoom.MaximumSize = New System.Drawing.Size(120, 0)
        Me.LblZoom.Name = "LblZoom"
        Me.LblZoom.Size = New System.Drawing.Size(58, 16)
        Me.LblZoom.TabIndex = 78
        Me.LblZoom.Text = "Scale Up"
        '
        'HScrollBarYRotation
        '
        Me.HScrollBarYRotation.LargeChange = 1
        Me.HScrollBarYRotation.Location = New System.Drawing.Point(123, 52)
        Me.HScrollBarYRotation.Maximum = 0
        Me.HScrollBarYRotation.Name = "HScrollBarYRotation"
        Me.HScrollBarYRotation.Size = New System.Drawing.Size(157, 21)
        Me.HScrollBarYRotation.TabIndex = 248
        '
        'LblZRotation
        '
        Me.LblZRotation.AutoSize = true
        Me.LblZRotation.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LblZRotation.Location = New System.Drawing.Point(7, 87)
        Me.LblZRotation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblZRotation.Name = "LblZRotation"
        Me.LblZRotation.Size = New System.Drawing.Size(73, 16)
        Me.LblZRotation.TabIndex = 86
        Me.LblZRotation.Text = "Z-Direction"
        '
        'HScrollBarZRotation
        '
        Me.HScrollBarZRotation.LargeChange = 1
        Me.HScrollBarZRotation.Location = New System.Drawing.Point(123, 82)
        Me.HScrollBarZRotation.Maximum = 0
        Me.HScrollBarZRotation.Name = "HScrollBarZRotation"
        Me.HScrollBarZRotation.Size = New System.Drawing.Size(157, 21)
        Me.HScrollBarZRotation.TabIndex = 249
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.X_Shift)
        Me.GroupBox7.Controls.Add(Me.Label2)
        Me.GroupBox7.Controls.Add(Me.Y_Shift)
        Me.GroupBox7.Font = New System.Drawing.Font("Times New Roman", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.LightGray
        Me.GroupBox7.Location = New System.Drawing.Point(4, 152)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox7.Size = New System.Drawing.Size(304, 86)
        Me.GroupBox7.TabIndex = 281
        Me.GroupBox7.TabStop = false
        Me.GroupBox7.Text = "Shift Position"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 16)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "X-Direction"
        '
        'X_Shift
        '
        Me.X_Shift.LargeChange = 1
        Me.X_Shift.Location = New System.Drawing.Point(123, 21)
        Me.X_Shift.Maximum = 0
        Me.X_Shift.Name = "X_Shift"
        Me.X_Shift.Size = New System.Drawing.Size(157, 21)
        Me.X_Shift.TabIndex = 247
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 57)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Y-Direction"
        '
        'Y_Shift
        '
        Me.Y_Shift.LargeChange = 1
        Me.Y_Shift.Location = New System.Drawing.Point(123, 52)
        Me.Y_Shift.Maximum = 0
        Me.Y_Shift.Name = "Y_Shift"
        Me.Y_Shift.Size = New System.Drawing.Size(157, 21)
        Me.Y_Shift.TabIndex = 248
        '
        'Rotation_Image
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Peru
        Me.ClientSize = New System.Drawing.Size(313, 520)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.exit_Anima)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "Rotation_Image"
        Me.Text = "Rotation_Image"
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox6.PerformLayout
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox5.PerformLayout
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox7.ResumeLayout(false)
        Me.GroupBox7.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents exit_Anima As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Random As System.Windows.Forms.RadioButton
    Friend WithEvents Front As System.Windows.Forms.RadioButton
    Friend WithEvents Side As System.Windows.Forms.RadioButton
    Friend WithEvents TopView As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents full As System.Windows.Forms.RadioButton
    Friend WithEvents half As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckFPSO_Surface As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFPSO_Line As System.Windows.Forms.CheckBox
    Friend WithEvents TxtFPSO_Line As System.Windows.Forms.TextBox
    Friend WithEvents TxtFPSO_Surface As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckShip_Surface As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShip_Line As System.Windows.Forms.CheckBox
    Friend WithEvents TxtShip_Line As System.Windows.Forms.TextBox
    Friend WithEvents TxtShip_Surface As System.Windows.Forms.TextBox
    Friend WithEvents BtnUpdate As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckS_Bed As System.Windows.Forms.CheckBox
    Friend WithEvents CheckF_Surface As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGuide As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents HScrollBarScaleUp As System.Windows.Forms.HScrollBar
    Friend WithEvents LblXRotation As System.Windows.Forms.Label
    Friend WithEvents HScrollBarXRotation As System.Windows.Forms.HScrollBar
    Friend WithEvents LblYRotation As System.Windows.Forms.Label
    Friend WithEvents LblZoom As System.Windows.Forms.Label
    Friend WithEvents HScrollBarYRotation As System.Windows.Forms.HScrollBar
    Friend WithEvents LblZRotation As System.Windows.Forms.Label
    Friend WithEvents HScrollBarZRotation As System.Windows.Forms.HScrollBar
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents X_Shift As System.Windows.Forms.HScrollBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Y_Shift As System.Windows.Forms.HScrollBar
End Class

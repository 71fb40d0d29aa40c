Imports System.Runtime

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control field is Nothing until InitializeComponent returns, so any setup that touches
    ''' controls belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True; on the finalizer path
            ' they may already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' MyBase.Dispose sits in Finally so the form's own cleanup still runs if disposing the
            ' components container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.   
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Split_LeftRight = New System.Windows.Forms.SplitContainer()
        Me.GB_Image = New System.Windows.Forms.GroupBox()
        Me.Image = New System.Windows.Forms.Button()
        Me.Combo_AngleV = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Combo_BodyNameV = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Combo_VisualTypeV = New System.Windows.Forms.ComboBox()
        Me.Combo_Wavelength = New System.Windows.Forms.ComboBox()
        Me.GB_Control = New System.Windows.Forms.GroupBox()
        Me.Btn_Show = New System.Windows.Forms.Button()
        Me.Combo_Angle = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Combo_BodyName = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Combo_GraphType = New System.Windows.Forms.ComboBox()
        Me.Combo_Direction = New System.Windows.Forms.ComboBox()
        Me.Split_UpDown = New System.Windows.Forms.SplitContainer()
        Me.PictureBox_Graph = New System.Windows.Forms.PictureBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        CType(Me.Split_LeftRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_LeftRight.Panel1.SuspendLayout()
        Me.Split_LeftRight.Panel2.SuspendLayout()
        Me.Split_LeftRight.SuspendLayout()
        Me.GB_Image.SuspendLayout()
        Me.GB_Control.SuspendLayout()
        CType(Me.Split_UpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_UpDown.Panel1.SuspendLayout()
        Me.Split_UpDown.Panel2.SuspendLayout()
        Me.Split_UpDown.SuspendLayout()
        CType(Me.PictureBox_Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Split_LeftRight
        '
        Me.Split_LeftRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_LeftRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_LeftRight.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_LeftRight.IsSplitterFixed = True
        Me.Split_LeftRight.Location = New System.Drawing.Point(0, 0)
        Me.Split_LeftRight.Name = "Split_LeftRight"
        '
        'Split_LeftRight.Panel1
        '
        Me.Split_LeftRight.Panel1.Controls.Add(Me.GB_Image)
        Me.Split_LeftRight.Panel1.Controls.Add(Me.GB_Control)
        '
        'Split_LeftRight.Panel2
        '
        Me.Split_LeftRight.Panel2.Controls.Add(Me.Split_UpDown)
        Me.Split_LeftRight.Size = New System.Drawing.Size(1254, 583)
        Me.Split_LeftRight.SplitterDistance = 225
        Me.Split_LeftRight.TabIndex = 0
        '
        'GB_Image
        '
        Me.GB_Image.Controls.Add(Me.ComboBox1)
        Me.GB_Image.Controls.Add(Me.Label9)
        Me.GB_Image.Controls.Add(Me.Image)
        Me.GB_Image.Controls.Add(Me.Combo_AngleV)
        Me.GB_Image.Controls.Add(Me.Label1)
        Me.GB_Image.Controls.Add(Me.Label6)
        Me.GB_Image.Controls.Add(Me.Combo_BodyNameV)
        Me.GB_Image.Controls.Add(Me.Label7)
        Me.GB_Image.Controls.Add(Me.Label8)
        Me.GB_Image.Controls.Add(Me.Combo_VisualTypeV)
        Me.GB_Image.Controls.Add(Me.Combo_Wavelength)
        Me.GB_Image.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_Image.Location = New System.Drawing.Point(3, 299)
        Me.GB_Image.Name = "GB_Image"
        Me.GB_Image.Size = New System.Drawing.Size(217, 279)
        Me.GB_Image.TabIndex = 2
        Me.GB_Image.TabStop = False
        Me.GB_Image.Text = "Visualization"
        '
        'Image
        '
        Me.Image.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Image.Location = New System.Drawing.Point(9, 231)
        Me.Image.Name = "Image"
        Me.Image.Size = New System.Drawing.Size(198, 42)
        Me.Image.TabIndex = 16
        Me.Image.Text = "Show Image"
        Me.Image.UseVisualStyleBackColor = True
        '
        'Combo_AngleV
        '
        Me.Combo_AngleV.FormattingEnabled = True
        Me.Combo_AngleV.Location = New System.Drawing.Point(6, 196)
        Me.Combo_AngleV.Name = "Combo_AngleV"
        Me.Combo_AngleV.Size = New System.Drawing.Size(98, 27)
        Me.Combo_AngleV.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Wavelength"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 17)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Wave Angle"
        '
        'Combo_BodyNameV
        '
        Me.Combo_BodyNameV.FormattingEnabled = True
        Me.Combo_BodyNameV.Location = New System.Drawing.Point(7, 40)
        Me.Combo_BodyNameV.Name = "Combo_BodyNameV"
        Me.Combo_BodyNameV.Size = New System.Drawing.Size(204, 27)
        Me.Combo_BodyNameV.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 17)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Body Name:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 17)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Image Type"
        '
        'Combo_VisualTypeV
        '
        Me.Combo_VisualTypeV.FormattingEnabled = True
        Me.Combo_VisualTypeV.Location = New System.Drawing.Point(7, 90)
        Me.Combo_VisualTypeV.Name = "Combo_VisualTypeV"
        Me.Combo_VisualTypeV.Size = New System.Drawing.Size(204, 27)
        Me.Combo_VisualTypeV.TabIndex = 12
        '
        'Combo_Wavelength
        '
        Me.Combo_Wavelength.FormattingEnabled = True
        Me.Combo_Wavelength.Location = New System.Drawing.Point(7, 142)
        Me.Combo_Wavelength.Name = "Combo_Wavelength"
        Me.Combo_Wavelength.Size = New System.Drawing.Size(204, 27)
        Me.Combo_Wavelength.TabIndex = 14
        '
        'GB_Control
        '
        Me.GB_Control.Controls.Add(Me.Btn_Show)
        Me.GB_Control.Controls.Add(Me.Combo_Angle)
        Me.GB_Control.Controls.Add(Me.Label4)
        Me.GB_Control.Controls.Add(Me.Label5)
        Me.GB_Control.Controls.Add(Me.Combo_BodyName)
        Me.GB_Control.Controls.Add(Me.Label2)
        Me.GB_Control.Controls.Add(Me.Label3)
        Me.GB_Control.Controls.Add(Me.Combo_GraphType)
        Me.GB_Control.Controls.Add(Me.Combo_Direction)
        Me.GB_Control.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_Control.Location = New System.Drawing.Point(0, 0)
        Me.GB_Control.Name = "GB_Control"
        Me.GB_Control.Size = New System.Drawing.Size(220, 293)
        Me.GB_Control.TabIndex = 1
        Me.GB_Control.TabStop = False
        Me.GB_Control.Text = "Control Function"
        '
        'Btn_Show
        '
        Me.Btn_Show.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Show.Location = New System.Drawing.Point(15, 233)
        Me.Btn_Show.Name = "Btn_Show"
        Me.Btn_Show.Size = New System.Drawing.Size(198, 42)
        Me.Btn_Show.TabIndex = 8
        Me.Btn_Show.Text = "Show Result"
        Me.Btn_Show.UseVisualStyleBackColor = True
        '
        'Combo_Angle
        '
        Me.Combo_Angle.FormattingEnabled = True
        Me.Combo_Angle.Location = New System.Drawing.Point(12, 196)
        Me.Combo_Angle.Name = "Combo_Angle"
        Me.Combo_Angle.Size = New System.Drawing.Size(204, 27)
        Me.Combo_Angle.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Direction"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 176)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Wave Angle"
        '
        'Combo_BodyName
        '
        Me.Combo_BodyName.FormattingEnabled = True
        Me.Combo_BodyName.Location = New System.Drawing.Point(13, 40)
        Me.Combo_BodyName.Name = "Combo_BodyName"
        Me.Combo_BodyName.Size = New System.Drawing.Size(204, 27)
        Me.Combo_BodyName.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Body Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Graph Type"
        '
        'Combo_GraphType
        '
        Me.Combo_GraphType.FormattingEnabled = True
        Me.Combo_GraphType.Location = New System.Drawing.Point(13, 90)
        Me.Combo_GraphType.Name = "Combo_GraphType"
        Me.Combo_GraphType.Size = New System.Drawing.Size(204, 27)
        Me.Combo_GraphType.TabIndex = 4
        '
        'Combo_Direction
        '
        Me.Combo_Direction.FormattingEnabled = True
        Me.Combo_Direction.Location = New System.Drawing.Point(13, 142)
        Me.Combo_Direction.Name = "Combo_Direction"
        Me.Combo_Direction.Size = New System.Drawing.Size(204, 27)
        Me.Combo_Direction.TabIndex = 6
        '
        'Split_UpDown
        '
        Me.Split_UpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Split_UpDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_UpDown.Location = New System.Drawing.Point(0, 0)
        Me.Split_UpDown.Name = "Split_UpDown"
        Me.Split_UpDown.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_UpDown.Panel1
        '
        Me.Split_UpDown.Panel1.Controls.Add(Me.PictureBox_Graph)
        '
        'Split_UpDown.Panel2
        '
        Me.Split_UpDown.Panel2.Controls.Add(Me.ListView1)
        Me.Split_UpDown.Size = New System.Drawing.Size(1025, 583)
        Me.Split_UpDown.SplitterDistance = 308
        Me.Split_UpDown.TabIndex = 0
        '
        'PictureBox_Graph
        '
        Me.PictureBox_Graph.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PictureBox_Graph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Graph.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_Graph.Name = "PictureBox_Graph"
        Me.PictureBox_Graph.Size = New System.Drawing.Size(1023, 306)
        Me.PictureBox_Graph.TabIndex = 0
        Me.PictureBox_Graph.TabStop = False
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("Times New Roman", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(1023, 269)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.ComboBox1.Location = New System.Drawing.Point(112, 196)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(98, 27)
        Me.ComboBox1.TabIndex = 19
        Me.ComboBox1.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(113, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 17)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "View Angle"
        '
        'Execution_Result
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1254, 583)
        Me.Controls.Add(Me.Split_LeftRight)
        Me.Name = "Execution_Result"
        Me.Text = "Execution_Result"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Split_LeftRight.Panel1.ResumeLayout(False)
        Me.Split_LeftRight.Panel2.ResumeLayout(False)
        CType(Me.Split_LeftRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_LeftRight.ResumeLayout(False)
        Me.GB_Image.ResumeLayout(False)
        Me.GB_Image.PerformLayout()
        Me.GB_Control.ResumeLayout(False)
        Me.GB_Control.PerformLayout()
        Me.Split_UpDown.Panel1.ResumeLayout(False)
        Me.Split_UpDown.Panel2.ResumeLayout(False)
        CType(Me.Split_UpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_UpDown.ResumeLayout(False)
        CType(Me.PictureBox_Graph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' These WithEvents fields are what Handles clauses bind to; renaming or removing one in the
    ''' designer breaks any handler attached to it.
    ''' </summary>
    Friend WithEvents Split_LeftRight As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Combo_Direction As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_GraphType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Combo_BodyName As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Split_UpDown As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_Show As System.Windows.Forms.Button
    Friend WithEvents PictureBox_Graph As System.Windows.Forms.PictureBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Combo_Angle As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GB_Control As System.Windows.Forms.GroupBox
    Friend WithEvents GB_Image As System.Windows.Forms.GroupBox
    Friend WithEvents Image As System.Windows.Forms.Button
    Friend WithEvents Combo_AngleV As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Combo_BodyNameV As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Combo_VisualTypeV As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_Wavelength As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Timer1 is built with Me.components as its container, so components.Dispose stops and
    ''' releases it along with the form.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' ComboBox1 holds only the fixed view angles "0", "90", "180" and "270" as strings, with "0"
    ''' shown at start; any code reading it must parse the text.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each of these four-rank arrays is declared without bounds, so it stays Nothing until code
    ''' sizes it with ReDim or assigns an array; reading an element before that throws.
    ''' </summary>
    Private MOTAMP(,,,) As Double, MOTPHA(,,,) As Double, FORAMP(,,,) As Double, FORPHA(,,,) As Double
    Private AddMass(,,,) As Double, Damping(,,,) As Double, Drift_Fix(,,,) As Double, Drift_Free(,,,) As Double
    Private Chk_Pres(,,,) As Double, Chk_Ener(,,,) As Double, Chk_Err(,,,) As Double
    ''' <summary>
    ''' These two arrays hold Numerics.Complex values, so each element carries a real part and an
    ''' imaginary part rather than one Double.
    ''' </summary>
    Private HNR_Radia(,,,) As Numerics.Complex, HNR_WExi(,,,) As Numerics.Complex
    ''' <summary>
    ''' Wlength and WAng are one-rank arrays, unlike the four-rank result arrays above, and they
    ''' also start as Nothing.
    ''' </summary>
    Private Wlength() As Double, WAng() As Double
    Private FolderAdd As String

    ''' <summary>
    ''' These four arrays share the Double element type and four-rank shape of MOTAMP, MOTPHA,
    ''' FORAMP and FORPHA, but they are separate fields that start unsized.
    ''' </summary>
    Private IntMotAmp(,,,) As Double
    Private IntMotPhs(,,,) As Double
    Private IntForAmp(,,,) As Double
    Private IntForPhs(,,,) As Double
    ''' <summary>
    ''' Sel_Direct is a two-rank string array, so each element is found by a pair of indexes.
    ''' </summary>
    Private Sel_Direct(,) As String

    ''' <summary>
    ''' These Integer fields start at 0 when the form is created, so 0 is what any reader sees
    ''' before code assigns them.
    ''' </summary>
    Private Show_Body As Integer
    Private Show_Angle As Integer
    Private Show_Dir As Integer
    Private Show_Dir1 As Integer
    Private Show_Dir2 As Integer
    Private X_Axis() As Double
    Private Y_Axis() As Double
    Private Phase() As Double
    ''' <summary>
    ''' Y_Array is two-rank, while X_Axis, Y_Axis and Phase above are one-rank.
    ''' </summary>
    Private Y_Array(,) As Double
    Private Lable_Num() As Integer
    Private Y_AxisNum() As Integer
    Private Graph_Axis As String
    Private Graph_Name As String
    Private ListName() As String
    ''' <summary>
    ''' Y_Max and Y_Min both start at 0.0, so the first comparison against them runs against zero,
    ''' not against an actual data value.
    ''' </summary>
    Private Y_Max As Double
    Private Y_Min As Double

    ''' <summary>
    ''' These Public arrays can be set from outside the form; HorizontalAlignment is the type that
    ''' ListView column headers take for TextAlign.
    ''' </summary>
    Public Headers() As String
    Public TagName() As String
    Public TagWidth() As Integer
    Public TagPosition() As System.Windows.Forms.HorizontalAlignment
    ''' <summary>
    ''' objLI is a single ListViewItem field rather than a local, so it keeps referring to its last
    ''' item between calls.
    ''' </summary>
    Private objLI As ListViewItem

    ''' <summary>
    ''' In Visual Basic the As clause applies to every name in the list, so all six of these fields
    ''' are Double.
    ''' </summary>
    Private MLength, MBrdth, CB, CW, VOL, WAREA As Double
    ''' <summary>
    ''' The As clause here makes all three names Double arrays, each starting as Nothing.
    ''' </summary>
    Private PSurge(), PSway(), PHeadAng() As Double
    Private KXX, KYY, KZZ, AWLVOL, OG As Double
    Private GML, GMB As Double
    Private RNON As Double, DNON As Double
    Private ModelType() As String
    ''' <summary>
    ''' Each of these is a two-rank array of Complex values, declared without bounds.
    ''' </summary>
    Private PresDistX(,) As Numerics.Complex, PresDistY(,) As Numerics.Complex, PresDistZ(,) As Numerics.Complex, PresDistN(,) As Numerics.Complex
    Private FrameTot As Integer
    ''' <summary>
    ''' Dim at class level makes nn Private; its initializer runs when the form is constructed,
    ''' before InitializeComponent, so nn starts at 1 rather than the Integer default of 0.
    ''' </summary>
    Dim nn As Integer = 1


End Class

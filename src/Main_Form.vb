Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Numerics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent assigns it, so no
    ''' control may be touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base class release its resources even if disposing the designer
        ' components throws.
        Try
            ' components stays Nothing when the designer created no components that need disposal,
            ' hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a WithEvents field attaches its Handles methods to the new object and detaches
    ''' them from the old one.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents open_new As System.Windows.Forms.ToolStripButton
    Friend WithEvents open_proj As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save_proj As System.Windows.Forms.ToolStripButton
    Friend WithEvents Export_Result As System.Windows.Forms.ToolStripButton
    Friend WithEvents Exe_toolBar As System.Windows.Forms.ToolStripButton
    Friend WithEvents stop_toolBar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReadResult As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Num_Cmpt As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Process_Status As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitCont_Btm As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox_Input As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox_InputControl As System.Windows.Forms.ListBox
    Friend WithEvents Btn_InputForm As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Output As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_ExeControl As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_RunExe As System.Windows.Forms.Button
    Friend WithEvents Btn_StopExe As System.Windows.Forms.Button
    Friend WithEvents Export_DirftForce As System.Windows.Forms.CheckBox
    Friend WithEvents Export_Motion As System.Windows.Forms.CheckBox
    Friend WithEvents Export_Force As System.Windows.Forms.CheckBox
    Friend WithEvents Save_Result As System.Windows.Forms.Button
    Friend WithEvents Export_AddMDamp As System.Windows.Forms.CheckBox
    Friend WithEvents Export_AccChk As System.Windows.Forms.CheckBox
    Friend WithEvents Btn_ViewResult As System.Windows.Forms.Button
    Friend WithEvents SplitContainer_Left As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer_LeftUp As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_ModifyModel As System.Windows.Forms.Button
    Friend WithEvents Btn_DelModel As System.Windows.Forms.Button
    Friend WithEvents Btn_SystemChk As System.Windows.Forms.Button
    Friend WithEvents Btn_Mesh As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboB_Model_Sel As System.Windows.Forms.ComboBox
    Friend WithEvents Split_ModelInfor As System.Windows.Forms.SplitContainer
    Friend WithEvents List_ModelInfor As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents List_ArranInfor As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Split_Left_Btm As System.Windows.Forms.SplitContainer
    Friend WithEvents Split_WaveData As System.Windows.Forms.SplitContainer
    Friend WithEvents List_WaveLgt As System.Windows.Forms.ListView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents List_WaveDirect As System.Windows.Forms.ListView
    Friend WithEvents MathModelInfor As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Btn_SelProjFolder As System.Windows.Forms.Button
    Friend WithEvents ProjectFolder As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and shares this form's fields with the UI thread.
    ''' Controls may only be touched from ProgressChanged or RunWorkerCompleted, which run back on
    ''' the UI thread.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Control_Hibernate As System.Windows.Forms.CheckBox
    Friend WithEvents Cal_SurgePitch As System.Windows.Forms.Button
    Friend WithEvents Try_OG As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Try_Interaction As System.Windows.Forms.Button
    Friend WithEvents Morison_Inter As System.Windows.Forms.Button
    Friend WithEvents NoVisible As System.Windows.Forms.Panel
    Friend WithEvents PicFLNG As System.Windows.Forms.Panel
    Friend WithEvents LOGO As System.Windows.Forms.Panel


    Dim FolderBrowserDialog1 As New FolderBrowserDialog   ' Used for project folder selection.

    Dim FolderAdd As String                      'Ship Folder Selected
    Public Headers() As String                   ' Variable for Listview Headers
    Public TagName() As String
    Public TagWidth() As Integer
    Public TagPosition() As HorizontalAlignment

    Dim objLI As ListViewItem                    ' Save Listview Item temporary

    '************************Public variable for commom calc ****************************
    ' Constant
    Dim PI As Double = 3.14159265358979
    ''' <summary>
    ''' These are not derived from PI here and hold 0 until assigned.
    ''' </summary>
    Dim PI05, PI2 As Double
    ''' <summary>
    ''' Visual Basic array bounds are inclusive, so BETA(5) holds six headings at indices 0 to 5.
    ''' NBETA above 6 would index past the end.
    ''' </summary>
    Dim BETA(5) As Double               ' Array to store wave heading
    Dim NBETA As Integer                      ' How many kinds of wave heading
    ' Variables related to Paneling Data (Global variable length will be changed after mesher)

    Dim XP(), YP(), ZP(), XQ(), YQ(), ZQ(), DS() As Double 										' Coordinates For Contact Pressure Calculation
    ''' <summary>
    ''' These arrays and the other unsized arrays below are Nothing until ReDim gives them bounds.
    ''' Indexing them before that throws NullReferenceException.
    ''' </summary>
    Dim VNDS(,), L(,) As Double 																		' Normal Vector And Numbers Of Panel Division

    Dim MXP As Integer = 2000, MXQ As Integer = 2000                         ' Maximum number of Panels of original Body

    Dim KXX, KYY, KZZ As Double                                           ' RADIUS OF GYRATION (WET)
    Dim AWLVOL, OG, GML, GMB As Double                          '  SHIP DRAFT, C.O.B AND VOLUME
    Dim RNON, DNON As Double

    '''''''''SUB VALUE@@@@@@@@@
    ' Phase Diff, Envolvent of the Ship x-,y-,z-,n direction
    Dim SX(,), SY(,), SZ(,), SN(,), DX(,), DY(,), DZ(,), DN(,) As Double
    'Corresponding COMPLEX RESPONSES
    Dim ZRFI(,), ZDFX(,), ZDFY(,), ZDFZ(,), ZDFN(,) As Complex
    Dim ZEXF(,) As Complex
    Dim AA(,), BB(,) As Double
    ' PRESSURE DUE TO INCIDENT WAVE
    Dim BPRES(,) As Double
    ' RADIATION AND INCIDENT FORCE DUE TO WET
    Dim ZRKOCH(,), ZTRSO(,) As Complex
    'NUMBER OF HULL PANELS AND OF THE ELEMENTS OF GIVEN SHAPE
    Dim NTH As Double
    'COMPLEX VECTORS
    Dim ZDKOCH(,), ZFKOCH(,), ZHR(,) As Complex
    ' Save for the calculation of motion characteristics of FPSO
    Dim SAVE(,), SAVE_R2(,), SAVE_R3(,), SAVE_R4(,), SAVE_R5(,), SAVE_R6(,) As Double
    ''' <summary>
    ''' Nothing until assigned.
    ''' </summary>
    Dim ErrorRcd As String

    '''''''''Hull model@@@@@@'''''''''''
    Dim MLength, MBrdth, CB, CW, VOL, WAREA As Double
    Dim PSurge(), PSway(), PHeadAng() As Double
    Dim PanX(,), PanY(,), PanZ(,) As Double ' stores the local location of each panel of body

    '''''Interaction_Information---------------------
    Dim ArrUnitEner(,,,) As Double ' Store the unit C.E for the interaction array 0-sur 1-sway 2-Heave 3-Roll 4-Pitch 5-Yaw
    Dim InterDir(,,) As Double     'Store the Direction of interaction between bodies
    Dim InterPtLgt(,,) As Double
    Dim InterCtLgt(,,) As Double
    Dim ZIntX(,,) As Complex          ' The combination directiion of FIELD CHARACTER
    Dim ZIntY(,,) As Complex
    Dim ZIntZ(,,) As Complex
    Dim ZIntN(,,) As Complex
    Dim IntMotAmp(,,,) As Double   'motion amplitude(HR) , 4 columns for six directions
    Dim IntMotPhs(,,,) As Double   'motion phase angle for 8 column
    Dim ZExForItr(,,,,) As Complex                      'force
    Dim CCMNum As Integer

    'Variabel Length will be changed after the mesher program
    Dim MOTAMP(,,,) As Double           'MOTION AMPLITUDE
    Dim MOTPHA(,,,) As Double           'MOTION PHASE
    Dim FORAMP(,,,) As Double           'FORCE  AMPLITUDE KN/M,KN-M/M
    Dim FORPHA(,,,) As Double           'FORCE AMPLITUDE PHASE

    Dim AddMass(,,,) As Double			'ADDITIONAL MASS (ACCELERATION) KG/M,KG M S SQUARE,KN/M/M,KN M/M
    Dim Damping(,,,) As Double
    Dim Drift_Fix(,,,) As Double '3 dimens:  6 direc      Calculate Drift Force for FPSO Fixed
    Dim Drift_Free(,,,) As Double   'Consider the Motion effect

    'SOME INPUT DATA HAS THE DEPENDENCE OF BETA
    Dim Chk_Pres(,,,) As Double         'check by energy(X-Cur, Y-cal,N-GIV, M-ALLOWED ERROR(%)
    Dim Chk_Ener(,,,) As Double
    Dim Chk_Err(,,,) As Double

    ''' <summary>
    ''' Complex is a structure, so after ReDim every element of these arrays is Complex zero rather
    ''' than Nothing.
    ''' </summary>
    Dim HNR_Radia(,,,) As Complex        ' coefficients of radiation forces for each wave heading
    Dim HNR_WExi(,,,) As Complex            ' coefficients of exciting forces for each wave heading

    Dim ModelType() As String   'To Record the type of Model Used as ship or fpso
    Dim ModelCal As Integer         ' Used to record the model calculated number
    Dim RunCal As Integer
    '''''''''''''''''''---------------------------''''''''''''''''''
    Dim Wlength(), WAng() As Double         ' Importance Wave number for output pictures
    Dim Visc_Nat, Visc_Damp, Visc_Mutli As Double ' Visceous Force Coefficient
    ''' <summary>
    ''' These hold COM references into a separate Excel process. That process can stay running after
    ''' the form closes unless the application is quit and the references are released.
    ''' </summary>
    Dim App As Excel.Application            ' Excel Application
    Dim Wbk As Excel.Workbook
    Dim Wsh As Excel.Worksheet

    ''' <summary>
    ''' Six slots at indices 0 to 5, all 0 until set.
    ''' </summary>
    Dim ExeCondition(5) As Integer

    Dim PresDistX(,,,) As Complex                 'Pressure distribution due to X-direction motion input
    Dim PresDistY(,,,) As Complex                 'Pressure distribution due to Y-direction motion input
    Dim PresDistZ(,,,) As Complex                 'Pressure distribution due to Z-direction motion input
    Dim PresDistN(,,,) As Complex                 'Pressure distribution due to N-direction motion input
    Dim H_RAO(,) As Complex                              'Motion response operator
    Dim H_Force(,) As Complex                           ' Force transfer function

    Dim Mor_D As Double                           'Used for Morison Equation calculation
    ''' <summary>
    ''' Being a structure, this starts at Complex zero.
    ''' </summary>
    Dim Mor_For As Complex                'Save the force after morison equation
    Dim H_Add(), H_Damp(,) As Double      'Used for Morison added mass ,each column one left body
    Dim Mor_Damp(,,,) As Double              'Damping matrix
    Dim Mor_Force(,,,) As Complex        ' Force Transfer Matrix

    Dim RecMorison As Integer = 0                  ' Control Morison Euqation Calc
    ''' <summary>
    ''' Elements are typed Object, so stored numbers are boxed and must be converted when read back.
    ''' </summary>
    Dim IntForAmp(,,,) As Object  'Used for Morison Euqation Calc
End Class

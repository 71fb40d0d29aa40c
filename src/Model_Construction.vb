' A Windows form that holds the controls and the shared state for building a model: text boxes for
' radii, counts, heading and post sway/surge values, ship offset and panel file paths, a drawing
' picture box and a list of created models. It also carries hydrostatics arrays and scalars.
' Dispose releases the component container before the base form, and the constructor runs
' InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even if disposing the
        ' component container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Col_Rad As System.Windows.Forms.TextBox
    Friend WithEvents Pont_Rad As System.Windows.Forms.TextBox
    Friend WithEvents COL_NUM As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents PON_NUM As System.Windows.Forms.TextBox
    Friend WithEvents TabPage_Ship As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents List_ModelCreated As System.Windows.Forms.ListView
    Friend WithEvents Btm_CloseForm As System.Windows.Forms.Button
    Friend WithEvents Post_Sway As System.Windows.Forms.TextBox
    Friend WithEvents Post_Surge As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MainFormDraw As System.Windows.Forms.PictureBox
    Friend WithEvents Ship_PanelFile_Btn As System.Windows.Forms.Button
    Friend WithEvents Ship_OffFile_Btn As System.Windows.Forms.Button
    Friend WithEvents Ship_PanelFile As System.Windows.Forms.TextBox
    Friend WithEvents Ship_OffSFile As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents HeadAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    Private FolderBrowserDialog1 As New OpenFileDialog

    'Hydrostatics variables
    Dim XP() As Double, YP() As Double, ZP() As Double, XQ() As Double, YQ() As Double, ZQ() As Double, DS() As Double, VNDS(,) As Double, L(,) As Double, MXP As Integer = 3000, MXQ As Integer = 3000, PI2 As Double = 2 * Math.PI, PI As Double = Math.PI,
    PI05 As Double = 0.5 * Math.PI, KXX As Double, KYY As Double, KZZ As Double, OG As Double, GML As Double, GMB As Double, AWLVOL As Double, RNON As Double,
    DNON As Double, LEN As Double, BRD As Double, VOL As Double, WAREA As Double, CB As Double, CW As Double
    Public Headers() As String
    Public TagName() As String
    Public TagWidth() As Integer

    Public TagPosition() As HorizontalAlignment

    Dim objLI As ListViewItem
    ''' <summary>
    ''' Field initializers run when the form instance is constructed, before InitializeComponent.
    ''' This captures the project folder text at that moment, so later edits on the main form do not
    ''' update it.
    ''' </summary>
    Dim FolderAdd As String = Main_Form.ProjectFolder.Text 'Save folder address location


    Dim RotPoint As TDPoint

    ''' <summary>
    ''' A separate lock object exists for each form instance, so locking it only coordinates threads
    ''' that lock on this same form.
    ''' </summary>
    Dim obj As Object = New Object 'To lock and unlock threads

    Public Sub New()
        InitializeComponent()
    End Sub
End Class

Option Explicit On
Option Strict On

Imports Diffraction_Simulation.Module1

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    'Main_Form adjustment-----------------------------------------------------------------------------
    Private Sub Main_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Show Previous Project Location as Default
        FolderAdd = Me.ProjectFolder.Text
        'Arrage Model Information Button Head
        Header_ModelData(Me.List_ModelInfor)
        Header_ArrangementData(Me.List_ArranInfor)
        Header_LengthList(Me.List_WaveLgt)
        Header_AngleList(Me.List_WaveDirect)
        'Set SetChk.Status
        ReDim SetChk.Title(4)
        ' ReDim with an upper bound of 4 creates slots 0 to 4. Only slots 1 to 4 are filled, so
        ' index 0 is left unused and lookups are 1-based. ReDim without Preserve also discards any
        ' earlier titles and statuses.
        ReDim SetChk.Status(4)
        SetChk.Title(1) = "Model_Number"
        SetChk.Title(2) = "Wave_Data"
        SetChk.Title(3) = "Theory_Sel"
        SetChk.Title(4) = "Calculation_Status"

        'Button List Control
        FolderControl()

        'Previous data list Show
        Previous_WaveData()

        'Mathematic Model Information Load
        MatheModelInfor()

        'Status Check
        StartChk()

        'Wisted Mooring Platform Control
        PictuControl()
    End Sub

    Private Sub Main_Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The logo is sized from the width of the bottom splitter's left panel, so it follows that
        ' panel rather than the whole form.
        Dim sptiter As Integer = Me.SplitCont_Btm.Panel1.Width
        Me.LOGO.Width = sptiter - 5
        ' This keeps the logo at a 395 by 110 aspect ratio, inset 5 px. For example, a 400 px
        ' panel gives 395 by 110, and a 200 px panel gives 195 / 395 * 110 = 54.3, which CType
        ' rounds to 54.
        Me.LOGO.Height = CType((sptiter - 5) / 395 * 110, Integer)
        ' The X position is kept and only Y is pinned, 5 px below the panel's top edge.
        Me.LOGO.Location = New Point(Me.LOGO.Location.X, Me.SplitCont_Btm.Panel1.Location.Y + 5)
        ' PictuControl runs on every resize as well as on load.
        PictuControl()

        ' The left splitter is placed 10 px below the bottom of the output group box. The
        ' SplitterDistance setter throws if the value falls outside the range that the container
        ' size and panel minimum sizes allow, so the value is kept inside that range and is not
        ' set when the container is too small to hold both panels.
        Dim leftMax As Integer = Me.SplitContainer_Left.Height - Me.SplitContainer_Left.Panel2MinSize - Me.SplitContainer_Left.SplitterWidth
        If leftMax >= Me.SplitContainer_Left.Panel1MinSize Then
            Me.SplitContainer_Left.SplitterDistance = Math.Min(Me.GroupBox_Output.Location.Y + Me.GroupBox_Output.Height + 10, leftMax)
        End If
    End Sub

End Class

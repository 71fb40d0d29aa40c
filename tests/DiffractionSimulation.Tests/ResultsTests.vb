Imports System.Numerics
Imports Diffraction_Simulation.My

''' <summary>
''' A one-body project run once for the results tests: an ellipsoid, wave lengths 4, 8 and 40,
''' headings 0 and 90, interaction left ticked as the theory form starts. The run's arrays are
''' taken when its last pass reports 100 %, as the export after the run replaces them.
''' </summary>
Public Class RunProject
    Implements IDisposable

    Public ReadOnly Folder As String = Project.NewFolder()
    Public ReadOnly Run As New Dictionary(Of String, Array)

    Sub New()
        UI.Run(Sub()
                   Dim main = Project.Start(Folder)
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m))
                   Project.AddWaves({"4", "8", "40"}, {"0", "90"})
                   Project.ChooseTheory(interaction:=True)
                   Project.CheckList()
                   AddHandler main.BackgroundWorker1.ProgressChanged,
                       Sub(s, e)
                           If e.ProgressPercentage < 100 Then Return
                           For Each name In {"MOTAMP", "MOTPHA", "FORAMP", "Drift_Free", "AddMass", "Chk_Err", "HNR_Radia",
                                             "PresDistX", "PresDistY", "PresDistZ", "PresDistN"}
                               Run(name) = DirectCast(Project.Field(main, name), Array)
                           Next
                       End Sub
                   Project.RunAndWait(main, Sub() main.Btn_RunExe.PerformClick())
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>The run's value of the named array at the indices given.</summary>
    Function Value(name As String, ParamArray at As Integer()) As Object
        Return Run(name).GetValue(at)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>The export, the results viewer and its pressure image, on the run above.</summary>
Public Class ResultsTests
    Implements IClassFixture(Of RunProject)

    Private ReadOnly P As RunProject

    Sub New(project As RunProject)
        P = project
    End Sub

    ''' <summary>Model_1\Result.xlsx as the Excel stand-in writes it: each sheet's cells by row and column.</summary>
    Private Function Sheets() As Dictionary(Of String, Dictionary(Of String, String))
        Dim book As New Dictionary(Of String, Dictionary(Of String, String))
        Dim sheet As Dictionary(Of String, String) = Nothing
        For Each line In File.ReadAllLines(Path.Combine(P.Folder, "Model_1", "Result.xlsx"))
            If line.StartsWith("[") Then
                sheet = New Dictionary(Of String, String)
                book(line.Trim("["c, "]"c)) = sheet
            Else
                Dim cell = line.Split(vbTab)
                sheet(cell(0) & "," & cell(1)) = cell(2)
            End If
        Next
        Return book
    End Function

    Private Shared Sub Near(expected As Double, actual As Object)
        Assert.InRange(CDbl(actual), expected - 0.000000001 * (1 + Math.Abs(expected)), expected + 0.000000001 * (1 + Math.Abs(expected)))
    End Sub

    ''' <summary>
    ''' The export after the run writes a sheet for each Export box, with the run's figures; Save
    ''' File with Drift Force unticked writes the file again without that sheet.
    ''' </summary>
    <Fact>
    Sub ExportWritesASheetForEachTickedBoxWithTheRunsFigures()
        UI.Run(Sub()
                   Dim book = Sheets()
                   Assert.Equal({"MotionRAO", "ForceRAO", "DriftForce", "AddM_&_Damp", "Enerygy_Relation", "HaskindNewman"},
                                book.Keys.Where(Function(name) Not name.StartsWith("Sheet")))
                   For wave = 1 To 3
                       ' Heading 90 is the second block of the motion and force sheets, from row 9.
                       Near(P.Value("MOTAMP", 1, wave, 2, 3), book("MotionRAO")((8 + wave) & ",6"))
                       Near(P.Value("MOTPHA", 1, wave, 2, 4), book("MotionRAO")((8 + wave) & ",9"))
                       Near(P.Value("FORAMP", 1, wave, 1, 5), book("ForceRAO")((2 + wave) & ",10"))
                       Near(P.Value("Drift_Free", 1, wave, 2, 2), book("DriftForce")((8 + wave) & ",5"))
                       Near(P.Value("AddMass", 1, wave, 3, 3), book("AddM_&_Damp")((2 + wave) & ",10"))
                       ' The (1,5) row of each wave length's block of 15 rows.
                       Near(P.Value("Chk_Err", 1, wave, 1, 5), book("Enerygy_Relation")((4 + 15 * (wave - 1)) & ",4"))
                       ' Blocks of 9 rows, wave length by heading; heave is the third row.
                       Dim haskind = CType(P.Value("HNR_Radia", 1, wave, 2, 3), Complex)
                       Near(haskind.Imaginary, book("HaskindNewman")((3 + 9 * (2 * wave - 1) + 2) & ",3"))
                   Next

                   Dim main = Project.Start(P.Folder)
                   main.Export_DirftForce.Checked = False
                   main.Save_Result.PerformClick()
                   book = Sheets()
                   Assert.Equal({"MotionRAO", "ForceRAO", "AddM_&_Damp", "Enerygy_Relation", "HaskindNewman"},
                                book.Keys.Where(Function(name) Not name.StartsWith("Sheet")))
                   Near(P.Value("MOTAMP", 1, 2, 2, 3), book("MotionRAO")("10,6"))
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>
    ''' View Executed Results opens the viewer on the run (one body, interaction ticked); Show
    ''' Result for heave motion at heading 90 lists the run's amplitudes and phases and draws the
    ''' graph, and for the free body's sway drift force lists that force.
    ''' </summary>
    <Fact>
    Sub ShowResultListsAndDrawsTheChosenDirection()
        UI.Run(Sub()
                   Dim main = Project.Start(P.Folder)
                   main.Btn_ViewResult.PerformClick()
                   Dim view = MyProject.Forms.Execution_Result
                   view.Combo_BodyName.SelectedItem = "MODEL_1"
                   view.Combo_Angle.SelectedIndex = 1
                   view.Combo_GraphType.SelectedItem = "Motion_RAO"
                   view.Combo_Direction.SelectedItem = "Heave"
                   view.Btn_Show.PerformClick()

                   Assert.NotNull(view.PictureBox_Graph.Image)
                   Dim rows = view.ListView1.Items.Cast(Of ListViewItem)().ToArray()
                   Assert.Equal({"4", "8", "40"}, rows.Select(Function(r) r.SubItems(1).Text))
                   For wave = 1 To 3
                       Near(P.Value("MOTAMP", 1, wave, 2, 3), rows(wave - 1).SubItems(2).Text)
                       Near(P.Value("MOTPHA", 1, wave, 2, 3), rows(wave - 1).SubItems(3).Text)
                   Next

                   ' The free body's drift force, not the fixed body's.
                   view.Combo_GraphType.SelectedItem = "Drift_Force"
                   view.Combo_Direction.SelectedItem = "Free_Y"
                   view.Btn_Show.PerformClick()
                   rows = view.ListView1.Items.Cast(Of ListViewItem)().ToArray()
                   For wave = 1 To 3
                       Near(P.Value("Drift_Free", 1, wave, 2, 2), rows(wave - 1).SubItems(2).Text)
                   Next
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>
    ''' Execution Result from the input list, then Show Image with Pressure Distribution: each panel
    ''' is coloured from the pressure file of the chosen wave length and heading, red growing with
    ''' the pressure amplitude (255 at the largest), and the mesh view opens. The motion animation
    ''' builds its frame store again where an earlier one stopped before writing ImageCond.
    ''' </summary>
    <Fact>
    Sub ShowImageColoursEachPanelByItsPressure()
        UI.Run(Sub()
                   Project.Start(P.Folder)
                   Project.Insert("Execution Result")
                   Dim view = MyProject.Forms.Execution_Result
                   view.Combo_BodyNameV.SelectedIndex = 0
                   view.Combo_VisualTypeV.SelectedItem = "Pressure Distribution"
                   view.Combo_Wavelength.SelectedIndex = 1
                   view.Combo_AngleV.SelectedIndex = 0
                   view.Image.PerformClick()

                   Assert.True(MyProject.Forms.Side_Random.Visible)
                   Dim panels = CInt(ImCtr.PresColor(1, 0, 0))
                   Assert.Equal(32, panels)
                   Dim amplitude = Enumerable.Range(1, panels).Select(
                       Function(k) Complex.Abs({"PresDistX", "PresDistY", "PresDistZ", "PresDistN"}.
                                               Aggregate(Complex.Zero, Function(sum, name) sum + CType(P.Value(name, 1, 2, 1, k), Complex)))).ToArray()
                   For k = 1 To panels
                       Assert.InRange(ImCtr.PresColor(1, k, 1), amplitude(k - 1) / amplitude.Max() * 255 - 1, amplitude(k - 1) / amplitude.Max() * 255 + 1)
                   Next

                   ' Radiation Wave turns each mode's motion phase from degrees into radians.
                   view.Combo_VisualTypeV.SelectedItem = "Radiation Wave"
                   view.Image.PerformClick()
                   For mode = 1 To 6
                       Near(CDbl(P.Value("MOTPHA", 1, 2, 1, mode)) * Math.PI / 180, ImCtr.WaveLPhs(mode))
                   Next

                   ' A store left without ImageCond by an animation that never finished is built again.
                   Dim store = Path.Combine(P.Folder, "Model_1", "ImageStore")
                   Directory.CreateDirectory(store)
                   view.Combo_VisualTypeV.SelectedItem = "Motion Animation"
                   view.Combo_Wavelength.SelectedIndex = 0
                   view.Image.PerformClick()
                   Assert.True(File.Exists(Path.Combine(store, "ImageCond")))
                   Project.CloseAll()
               End Sub)
    End Sub

End Class

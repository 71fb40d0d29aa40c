Imports System.Drawing
Imports Diffraction_Simulation.My

''' <summary>The input jobs, each driven from the main window as a user would.</summary>
Public Class InputJobsTests

    ''' <summary>
    ''' Reads a project file as its lines, split on CRLF with empty entries kept, so index 0 is the
    ''' first line and a trailing CRLF leaves an empty last element; the path is the folder followed
    ''' by each part, e.g. ("General", "ProjStat").
    ''' </summary>
    Private Shared Function Lines(folder As String, ParamArray parts As String()) As String()
        Return File.ReadAllText(Path.Combine({folder}.Concat(parts).ToArray())).Split({vbCrLf}, StringSplitOptions.None)
    End Function

    ''' <summary>
    ''' Gives, row by row in list order, the text of the sub-item at the given index; the default 1
    ''' is the second column, which is where the main window's wave lists and the model list show
    ''' their values.
    ''' </summary>
    Private Shared Function Column(list As ListView, Optional sub_ As Integer = 1) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(sub_).Text).ToArray()
    End Function

    ''' <summary>
    ''' Selecting a folder three ways: an empty one gets a General folder and an empty window, a
    ''' filled one is read back with Run enabled, and switching to an incomplete or a new empty
    ''' folder turns Run off and clears what the old project showed.
    ''' </summary>
    <Fact>
    Sub SelectFolderOpensAnEmptyFolderBringsBackAFilledOneAndStartsANewOneEmpty()
        UI.Run(Sub()
                   Dim folder = Project.NewFolder()
                   Dim main = Project.Start(folder)
                   Assert.True(Directory.Exists(Path.Combine(folder, "General")))
                   Assert.Empty(main.ComboB_Model_Sel.Items)
                   Assert.Equal("No Mathematical Model Selected", main.MathModelInfor.Text)

                   ' Morison and interaction are both chosen so that both lines of the theory text
                   ' are checked when the folder is read back.
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m))
                   Project.AddWaves({"2", "1"}, {"0", "90", "180"})
                   Project.ChooseTheory(morison:=True, interaction:=True)

                   ' Start closes every window and begins a new SetupChk, so all that follows
                   ' comes only from the files written in the folder.
                   main = Project.Start(folder)
                   Assert.Equal({"Model 1"}, main.ComboB_Model_Sel.Items.Cast(Of String)())
                   ' The lengths were entered as 2 then 1 and come back as 1, 2, so the list is in
                   ' ascending order however they were added.
                   Assert.Equal({"1", "2"}, Column(main.List_WaveLgt))
                   Assert.Equal({"0", "90", "180"}, Column(main.List_WaveDirect))
                   Assert.Equal("Diffraction Potential Theory With Morison Drag Correction" & vbNewLine &
                                "With Hydrodynamic Interaction Calculation", main.MathModelInfor.Text)
                   ' No check list was run after this Start, so Run is switched on by reading a
                   ' complete folder.
                   Assert.True(main.Btn_RunExe.Enabled)

                   ' A folder whose input is not complete switches Run off again.
                   Dim incomplete = Project.NewFolder()
                   ' This folder gets a model but no waves or theory, so its input is incomplete.
                   Project.Start(incomplete)
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m))
                   main = Project.Start(folder)
                   ' The folder is typed and Select Folder is pressed; the browser it opens is
                   ' cancelled so the typed folder is kept.
                   main.ProjectFolder.Text = incomplete
                   Project.Answer("Cancel", AddressOf main.Btn_SelProjFolder.PerformClick)
                   Assert.False(main.Btn_RunExe.Enabled)

                   ' A new empty folder after it begins as the program's start: nothing of the old project.
                   main.ComboB_Model_Sel.SelectedItem = "Model 1"
                   ' A model is selected before the switch so the check also covers clearing a
                   ' selection; the five zero statuses and zero interaction are the state of a
                   ' fresh SetupChk.
                   main.ProjectFolder.Text = Project.NewFolder()
                   Project.Answer("Cancel", AddressOf main.Btn_SelProjFolder.PerformClick)
                   Assert.Equal({0, 0, 0, 0, 0}, SetChk.Status)
                   Assert.Equal(0, SetChk.Sel_Inter)
                   For Each list In {main.List_ModelInfor, main.List_ArranInfor, main.List_WaveLgt, main.List_WaveDirect}
                       Assert.Empty(list.Items)
                   Next
                   Assert.Empty(main.ComboB_Model_Sel.Items)
                   Assert.Equal("No Mathematical Model Selected", main.MathModelInfor.Text)
                   Assert.False(main.Btn_RunExe.Enabled)
                   Project.CloseAll()
               End Sub)
    End Sub

    <Fact>
    Sub ModelConstructionBuildsEachKindOfBodyAndTheMainWindowListsThem()
        UI.Run(Sub()
                   Dim folder = Project.NewFolder()
                   ' A box barge half hull, 40 m long, 10 m half breadth, 5 m draught.
                   Dim offsets = Path.Combine(folder, "offset.txt"), panels = Path.Combine(folder, "panel.txt")
                   ' Eleven nodes as "N id x y z": x runs from -20 to 20, y from -10 to 0 and z
                   ' from 0 to -5, giving a 40 m long half hull 10 m in half breadth and 5 m in
                   ' draught.
                   File.WriteAllText(offsets, "NODES of a box barge" & vbCrLf &
                       "N 1 -20.0 -10.0 0.0" & vbCrLf & "N 2 0.0 -10.0 0.0" & vbCrLf & "N 3 20.0 -10.0 0.0" & vbCrLf &
                       "N 4 -20.0 -10.0 -5.0" & vbCrLf & "N 5 0.0 -10.0 -5.0" & vbCrLf & "N 6 20.0 -10.0 -5.0" & vbCrLf &
                       "N 7 -20.0 0.0 -5.0" & vbCrLf & "N 8 0.0 0.0 -5.0" & vbCrLf & "N 9 20.0 0.0 -5.0" & vbCrLf &
                       "N 10 -20.0 0.0 0.0" & vbCrLf & "N 11 20.0 0.0 0.0" & vbCrLf)
                   ' Each panel line is an id, a kind and its node ids: five four-node QPPL panels
                   ' and one three-node TPPL panel, six in all, the count later found in Model_4's
                   ' MeshInfor.
                   File.WriteAllText(panels, "1 QPPL 1 4 5 2" & vbCrLf & "2 QPPL 2 5 6 3" & vbCrLf & "3 QPPL 4 7 8 5" & vbCrLf &
                       "4 QPPL 5 8 9 6" & vbCrLf & "5 QPPL 1 10 7 4" & vbCrLf & "6 TPPL 3 6 9" & vbCrLf)
                   Dim main = Project.Start(folder)
                   Dim m = Project.OpenModels()
                   ' Generating a ship hull with no files answers with a message and draws
                   ' nothing, which the next two asserts check before the ellipsoid's generation
                   ' draws the picture.
                   m.Shiphull.Checked = True : m.Ship_OffSFile.Text = "" : m.Ship_PanelFile.Text = ""
                   Assert.Contains("No Attached File", Project.Answer("OK", AddressOf m.Btn_Generate_Off.PerformClick))
                   Assert.Null(m.MainFormDraw.Image)
                   Project.SaveEllipsoid(m)
                   Assert.NotNull(m.MainFormDraw.Image)
                   Project.SaveCylinder(m)
                   ' The semi-submersible is saved with EXP_DATA unchecked at surge 0, sway 0.
                   m.SEMI_SUB.Checked = True
                   m.EXP_DATA.Checked = False
                   Project.SaveModel(m, "0", "0")
                   m.Shiphull.Checked = True
                   m.Ship_OffSFile.Text = offsets : m.Ship_PanelFile.Text = panels
                   m.Btn_Generate_Off.PerformClick()
                   m.modify_hydrosta.PerformClick()
                   ' An empty field refuses the update and stays open to be filled.
                   m.EXP_Len.Text = ""
                   ' CDbl of an empty string raises InvalidCastException, which reaches the test
                   ' through PerformClick; the field stays enabled so it can be filled again.
                   Assert.Throws(Of InvalidCastException)(AddressOf m.update_hydrosta.PerformClick)
                   Assert.True(m.EXP_Len.Enabled)
                   ' Breadth 20 is twice the 10 m half breadth, volume 4000 = 40 × 20 × 5 and
                   ' waterplane area 800 = 40 × 20.
                   m.EXP_Len.Text = "40" : m.EXP_BRD.Text = "20" : m.Exp_Vol.Text = "4000" : m.EXP_WAREA.Text = "800"
                   m.update_hydrosta.PerformClick()
                   m.Save_Model.PerformClick()
                   Assert.Equal({"Ellipsoid", "Cylinder", "Semi-Submersible", "Ship Hull"}, Column(m.List_ModelCreated))
                   m.Btm_CloseForm.PerformClick()

                   Assert.Equal({"Model 1", "Model 2", "Model 3", "Model 4"}, main.ComboB_Model_Sel.Items.Cast(Of String)())
                   ' The ellipsoid's default 8 by 4 panels give 32.
                   Assert.Equal("Mesh_Information: 32", Lines(folder, "Model_1", "MeshInfor")(4 + 45))
                   ' The first line of ProjStat holds the model count.
                   Assert.Equal("Model_Number 4", Lines(folder, "General", "ProjStat")(0))
                   Dim semi = Lines(folder, "Model_3", "Hydrostatic")
                   Assert.Equal({"Length: 0.4765", "Semi-Submersible"}, semi.Where(Function(l, i) i = 0 Or i = 18))
                   ' The centroid counts all four columns, pontoon ends and both boxes, and GML takes this one, not the cylinder's.
                   Assert.Equal({"OG: 0.16345", "GML: 0.27220"}, {semi(7), semi(8)}.Select(Function(l) l.Split(" "c)(0) & " " & CDbl(l.Split(" "c)(1)).ToString("0.00000")))
                   Dim ship = Lines(folder, "Model_4", "Hydrostatic")
                   Assert.Equal({"Length: 40", "Breadth: 20"}, ship.Take(2))
                   Assert.Equal("Volume: 4000", ship(10))
                   Assert.Contains("Mesh_Information: 6", Lines(folder, "Model_4", "MeshInfor"))
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>
    ''' Wave lengths and headings added one at a time and by loop, one deleted, the headings reset,
    ''' then saved to the main window and the project files.
    ''' </summary>
    <Fact>
    Sub WaveConditionsAreAddedDeletedResetAndSaved()
        UI.Run(Sub()
                   Dim folder = Project.NewFolder()
                   Dim main = Project.Start(folder)
                   Project.Insert("Environment Condition")
                   Dim env = MyProject.Forms.EnvironmentData
                   env.Text_WaveLgt.Text = "3" : env.Btn_AddLength.PerformClick()
                   ' A loop from 1 to 5 with cut 5 gives five values a step of (5 - 1) / (5 - 1) =
                   ' 1 apart; the single 3 already listed is not repeated.
                   env.Sel_WaveLgt_Loop.Checked = True
                   env.Text_WaveLgt.Text = "1" : env.Text_WaveLgt_Longest.Text = "5" : env.Text_WaveLgt_Cut.Text = "5"
                   env.Btn_AddLength.PerformClick()
                   Assert.Equal({"1", "2", "3", "4", "5"}, Column(env.List_WaveLength))
                   ' Focusing the second row and deleting removes "2", leaving 1, 3, 4, 5.
                   env.List_WaveLength.Items(1).Focused = True
                   env.Btn_Del_Length.PerformClick()
                   env.Text_WaveAngle.Text = "30" : env.Btn_AddAngle.PerformClick()
                   ' Reset removes the 30 just added, so only the looped headings reach the main
                   ' window.
                   env.Btn_Reset_Angle.PerformClick()
                   env.Sel_WaveAngle_Loop.Checked = True
                   ' From 0 to 90 with cut 3 the step is (90 - 0) / (3 - 1) = 45, giving 0, 45 and
                   ' 90.
                   env.Text_WaveAngle.Text = "0" : env.Text_WaveAngle_Longest.Text = "90" : env.Text_WaveAngle_Cut.Text = "3"
                   env.Btn_AddAngle.PerformClick()
                   env.Btn_Save.PerformClick()

                   Assert.Equal({"1", "3", "4", "5"}, Column(main.List_WaveLgt))
                   Assert.Equal({"0", "45", "90"}, Column(main.List_WaveDirect))
                   Assert.Equal("Wave_Data 1", Lines(folder, "General", "ProjStat")(1))
                   ' The second line of WaveData counts the four lengths kept after the deletion.
                   Assert.Equal("Total_WaveLgt(m): 4", Lines(folder, "General", "WaveData")(1))
                   Project.CloseAll()
               End Sub)
    End Sub

    <Fact>
    Sub TheMathematicalModelIsConfirmedShownAndKept()
        UI.Run(Sub()
                   Dim folder = Project.NewFolder()
                   Dim main = Project.Start(folder)
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m), Sub(m) Project.SaveCylinder(m, sway:="3"))
                   Project.ChooseTheory()
                   Assert.Equal("Diffraction Potential Theory Without Damping Correction", main.MathModelInfor.Text)
                   Assert.Equal({"Theory_Sel 1", "Calculation_Status 0", "Interaction 0"}, Lines(folder, "General", "ProjStat").Skip(2).Take(3))

                   Project.Insert("Mathematical Model")
                   Dim theory = MyProject.Forms.TheoriticalModel
                   theory.Visc.Checked = True
                   theory.Sel_Interaction.Checked = True
                   ' Viscous data is given for the second model only, so confirming is refused
                   ' with a message until the first model has data too.
                   theory.List_ModelData.Items(1).Focused = True
                   theory.DamRat.Text = "2.5" : theory.NatFre.Text = "8" : theory.Mult.Text = "1.5"
                   theory.Btn_AddViscous.PerformClick()
                   Dim refused = Project.Answer("OK", AddressOf theory.ConfirmMath.PerformClick)
                   Assert.Contains("Please Give all Viscous Damping Data", refused)
                   theory.List_ModelData.Items(0).Focused = True
                   ' The first model reuses the damping ratio and multiplier still in the boxes
                   ' but has an empty natural period, which is kept as 0, as the row checked below
                   ' shows.
                   theory.NatFre.Text = ""
                   theory.Btn_AddViscous.PerformClick()
                   theory.ConfirmMath.PerformClick()
                   Assert.Equal("Diffraction Potential Theory With Viscous Damping Correction" & vbNewLine &
                                "Viscous Damping Data of Model_1 Provided" & vbNewLine & "Viscous Damping Data of Model_2 Provided" & vbNewLine &
                                "With Hydrodynamic Interaction Calculation", main.MathModelInfor.Text)
                   ' The second line of ViscousData holds ratio, period and multiplier separated
                   ' by spaces.
                   Assert.Equal("2.5 8 1.5", Lines(folder, "Model_2", "ViscousData")(1))
                   Assert.Equal({"Theory_Sel 2", "Calculation_Status 0", "Interaction 1"}, Lines(folder, "General", "ProjStat").Skip(2).Take(3))
                   Project.Insert("Mathematical Model")
                   ' The first cell of each expected row is the model number, which picks its row
                   ' in the reopened list.
                   For Each row In {({"2", "2.5", "8", "1.5"}), ({"1", "2.5", "0", "1.5"})}
                       Assert.Equal(row, MyProject.Forms.TheoriticalModel.List_ModelData.Items(CInt(row(0)) - 1).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text))
                   Next
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>
    ''' Without waves the check list answers with what is missing and Run stays off; after waves,
    ''' answering Yes turns Run on.
    ''' </summary>
    <Fact>
    Sub PreExecuteCheckListsWhatIsMissingAndEnablesRunWhenComplete()
        UI.Run(Sub()
                   Dim main = Project.Start(Project.NewFolder())
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m))
                   Project.ChooseTheory()
                   Dim missing = Project.Answer("OK", Sub() Project.Insert("Pre-Execute Check List"))
                   Assert.Contains("Wave Data is no given by user", missing)
                   Assert.False(main.Btn_RunExe.Enabled)

                   Project.AddWaves({"1"}, {"0"})
                   Dim complete = Project.Answer("Yes", Sub() Project.Insert("Pre-Execute Check List"))
                   Assert.Contains("Are you sure you want to process to execution process?", complete)
                   Assert.True(main.Btn_RunExe.Enabled)
                   Project.CloseAll()
               End Sub)
    End Sub

    <Fact>
    Sub ModelParticularsAreShownModifiedAndAModelDeleted()
        UI.Run(Sub()
                   Dim folder = Project.NewFolder()
                   Dim main = Project.Start(folder)
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m), Sub(m) Project.SaveCylinder(m, sway:="3"))
                   Project.ChooseTheory(interaction:=True)

                   main.ComboB_Model_Sel.SelectedItem = "Model 2"
                   Assert.Equal(15, main.List_ModelInfor.Items.Count)
                   ' Model 2 is the cylinder of radius 0.5, so its listed length is the diameter
                   ' 1.
                   Assert.Equal({"Length:", "1"}, {main.List_ModelInfor.Items(0).Text, main.List_ModelInfor.Items(0).SubItems(1).Text})
                   main.Btn_ModifyModel.PerformClick()
                   Dim update = MyProject.Forms.UpdateHydrostatic
                   Assert.Equal("3", update.Post_Sway.Text)
                   update.EXP_KXX.Text = "0.25"
                   update.update_hydrosta.PerformClick()
                   Dim cylinder = Lines(folder, "Model_2", "Hydrostatic")
                   Assert.Equal({"KXX: 0.25", "Cylinder"}, {cylinder(4), cylinder(18)})
                   ' A box that does not convert refuses the update and leaves the file as it was.
                   main.Btn_ModifyModel.PerformClick()
                   update = MyProject.Forms.UpdateHydrostatic
                   ' Each box is blanked alone and its text put back after, so the failed update
                   ' is checked for one empty field at a time and the file must stay as written
                   ' before.
                   For Each box In {update.EXP_Len, update.EXP_KXX}
                       Dim kept = box.Text
                       box.Text = ""
                       Assert.Throws(Of InvalidCastException)(AddressOf update.update_hydrosta.PerformClick)
                       Assert.Equal(cylinder, Lines(folder, "Model_2", "Hydrostatic"))
                       box.Text = kept
                   Next
                   update.Close()

                   main.ComboB_Model_Sel.SelectedItem = "Model 1"
                   ' Deleting Model 1 renumbers the cylinder as Model_1, whose files and the
                   ' ProjStat count and interaction flag are then checked.
                   main.Btn_DelModel.PerformClick()
                   Assert.Equal({"Model 1"}, main.ComboB_Model_Sel.Items.Cast(Of String)())
                   Assert.Equal("Cylinder", Lines(folder, "Model_1", "Hydrostatic")(18))
                   Assert.Equal({"Model_Number 1", "Interaction 1"}, Lines(folder, "General", "ProjStat").Where(Function(l, i) i = 0 Or i = 4))
                   main = Project.Start(folder)
                   ' The third column of the arrangement list shows the cylinder's sway of 3, kept
                   ' through the deletion and a reload.
                   Assert.Equal({"3"}, Column(main.List_ArranInfor, 2))
                   Assert.EndsWith("With Hydrodynamic Interaction Calculation", main.MathModelInfor.Text)
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>How many dark (drawn) pixels the mesh view's picture has inside its edges now.</summary>
    Private Shared Function Drawn() As Integer
        ' The picture is rendered to a bitmap and only pixels at least 20 from each edge are
        ' counted; a 300-wide picture, for example, gives x from 20 to 279.
        Dim picture = MyProject.Forms.Side_Random.Picture
        Using image As New Bitmap(picture.Width, picture.Height)
            picture.DrawToBitmap(image, New Rectangle(0, 0, image.Width, image.Height))
            Dim dark = 0
            For x = 20 To image.Width - 21
                For y = 20 To image.Height - 21
                    If image.GetPixel(x, y).GetBrightness() < 0.4 Then dark += 1
                Next
            Next
            Return dark
        End Using
    End Function

    <Fact>
    Sub CheckMeshAndCheckArrangementDrawTheBodies()
        UI.Run(Sub()
                   Dim main = Project.Start(Project.NewFolder())
                   Project.AddModels(Sub(m) Project.SaveEllipsoid(m), Sub(m) Project.SaveCylinder(m, sway:="3"))

                   main.ComboB_Model_Sel.SelectedItem = "Model 2"
                   main.Btn_Mesh.PerformClick()
                   Dim view = MyProject.Forms.Rotation_Image
                   ' The cylinder's panels: 8 round times 3 down plus 2 on the bottom, 40.
                   Assert.Equal(8 * (3 + 2), MeshChk.Panel(1, 0, 0))
                   Assert.InRange(Drawn(), 500, 20000)
                   Dim views As New List(Of Integer)
                   ' Each preset view must draw a different number of dark pixels, so four
                   ' distinct counts show the view changed each time.
                   For Each preset In {view.TopView, view.Side, view.Front, view.Random}
                       preset.Checked = True
                       views.Add(Drawn())
                   Next
                   Assert.Equal(4, views.Distinct().Count())
                   view.exit_Anima.PerformClick()
                   Assert.False(view.Visible)

                   main.Btn_SystemChk.PerformClick()
                   ' With both bodies drawn the count is twice the two bodies' panels, 2 × (32 +
                   ' 40) = 144.
                   Assert.Equal(2 * (32 + 40), MeshChk.Panel(1, 0, 0))
                   Assert.InRange(Drawn(), 1000, 20000)
                   ' Surface, then Surface with Full Mesh, shade the bodies without an exception,
                   ' which the drawing's Catch would answer by turning a rotation bar.
                   view = MyProject.Forms.Rotation_Image
                   Dim bars = {view.HScrollBarXRotation, view.HScrollBarYRotation, view.HScrollBarZRotation}
                   ' The bar values are saved so that a turned bar, the Catch's answer to a
                   ' drawing exception, shows up as a change.
                   Dim angles = bars.Select(Function(b) b.Value).ToArray()
                   Dim thrown As New List(Of Exception)
                   Dim record As EventHandler(Of Runtime.ExceptionServices.FirstChanceExceptionEventArgs) = Sub(s, e) thrown.Add(e.Exception)
                   ' FirstChanceException sees each exception when thrown, even one caught inside
                   ' the drawing, so a caught failure is still recorded; the handler is removed
                   ' before the asserts.
                   AddHandler AppDomain.CurrentDomain.FirstChanceException, record
                   view.CheckShip_Surface.Checked = True
                   For Each mesh In {view.half, view.full}
                       mesh.Checked = True
                       ' Drawn is called only to force each shading to be painted; its count is
                       ' not used.
                       Drawn()
                   Next
                   RemoveHandler AppDomain.CurrentDomain.FirstChanceException, record
                   Assert.Empty(thrown)
                   Assert.Equal(angles, bars.Select(Function(b) b.Value))
                   view.exit_Anima.PerformClick()
                   Assert.Empty(Application.OpenForms.OfType(Of Side_Random)())
                   Project.CloseAll()
               End Sub)
    End Sub

    ''' <summary>
    ''' With no run done, both View Result and Read Result answer only with a message.
    ''' </summary>
    <Fact>
    Sub ViewExecutedResultsAndReadPreviousResultSayThereIsNoResultYet()
        UI.Run(Sub()
                   Dim main = Project.Start(Project.NewFolder())
                   Assert.Contains("No result available, please execute first", Project.Answer("OK", AddressOf main.Btn_ViewResult.PerformClick))
                   Assert.Contains("No result available, please execute first", Project.Answer("OK", AddressOf main.ReadResult.PerformClick))
                   Project.CloseAll()
               End Sub)
    End Sub

End Class

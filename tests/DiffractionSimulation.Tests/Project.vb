Imports System.Reflection
Imports Diffraction_Simulation.My

''' <summary>
''' Builds a project through the forms as a user would, for tests that need one: a fresh main
''' window on a new folder, models from Model_Construction, waves from EnvironmentData and a theory
''' from TheoriticalModel. Call these inside UI.Run.
''' </summary>
Friend Module Project

    ''' <summary>A new empty folder in the temporary folder.</summary>
    Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "diffraction-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Opens a fresh main window on the program's first state, as its start does, types the folder and presses
    ''' Select Folder (the folder browser that opens is cancelled, so the typed folder is kept).
    ''' </summary>
    Function Start(folder As String) As Main_Form
        CloseAll()
        SetChk = New SetupChk()
        Dim main = UI.MainWindow
        main.Show()
        main.ProjectFolder.Text = folder
        Answer("Cancel", AddressOf main.Btn_SelProjFolder.PerformClick)
        Return main
    End Function

    ''' <summary>Runs the test body on the UI thread in a new folder, closing every window and removing the folder after.</summary>
    Sub InFolder(body As Action(Of String))
        UI.Run(Sub()
                   Dim folder = NewFolder()
                   Try
                       body(folder)
                   Finally
                       CloseAll()
                       Directory.Delete(folder, True)
                   End Try
               End Sub)
    End Sub

    ''' <summary>A field of the main window that the program keeps to itself (its result arrays, its hydrostatics).</summary>
    Function Field(main As Main_Form, name As String) As Object
        Return GetType(Main_Form).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main)
    End Function

    ''' <summary>Closes every open window, the main window too, as at the program's end.</summary>
    Sub CloseAll()
        For Each open In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
            open.Close()
        Next
    End Sub

    ''' <summary>Picks an entry of the main window's input list and presses Insert Data.</summary>
    Sub Insert(entry As String)
        UI.MainWindow.ListBox_InputControl.SelectedItem = entry
        UI.MainWindow.Btn_InputForm.PerformClick()
    End Sub

    ''' <summary>Opens Model_Construction from the input list.</summary>
    Function OpenModels() As Model_Construction
        Insert("Model/s Construction")
        Return MyProject.Forms.Model_Construction
    End Function

    ''' <summary>Opens Model_Construction, saves each body given, then Save Model and Close.</summary>
    Sub AddModels(ParamArray saves As Action(Of Model_Construction)())
        Dim m = OpenModels()
        For Each save In saves
            save(m)
        Next
        m.Btm_CloseForm.PerformClick()
    End Sub

    ''' <summary>Generates and saves an ellipsoid (half axes x, y, z; x by z panels).</summary>
    Sub SaveEllipsoid(m As Model_Construction, Optional x As String = "1.0", Optional y As String = "0.5", Optional z As String = "0.4",
                      Optional xPanels As String = "8", Optional zPanels As String = "4", Optional surge As String = "0", Optional sway As String = "0")
        m.ELLIPSOID.Checked = True
        m.ELLIP_XLENGTH.Text = x : m.ELLIP_YLENGTH.Text = y : m.ELLIP_ZLENGTH.Text = z
        m.ELLIP_XNUM.Text = xPanels : m.ELLIP_ZNUM.Text = zPanels
        SaveModel(m, surge, sway)
    End Sub

    ''' <summary>Generates and saves a cylinder (radius, draught; panels round, down, on the bottom).</summary>
    Sub SaveCylinder(m As Model_Construction, Optional radius As String = "0.5", Optional draught As String = "0.3",
                     Optional roundPanels As String = "8", Optional downPanels As String = "3", Optional bottomPanels As String = "2",
                     Optional surge As String = "0", Optional sway As String = "0")
        m.CYLINDER.Checked = True
        m.CYLIN_RADIUS.Text = radius : m.CYLIN_HEIGHT.Text = draught
        m.CYLIN_XNUM.Text = roundPanels : m.CYLIN_ZNUM.Text = downPanels : m.CYLIN_BOTNUM.Text = bottomPanels
        m.OG_SEMI.Text = "0"
        SaveModel(m, surge, sway)
    End Sub

    ''' <summary>Generate, then Save Model to List at the given position.</summary>
    Sub SaveModel(m As Model_Construction, surge As String, sway As String)
        m.Btn_Generate_Off.PerformClick()
        m.Post_Surge.Text = surge : m.Post_Sway.Text = sway
        m.Save_Model.PerformClick()
    End Sub

    ''' <summary>Adds single wave lengths and headings in EnvironmentData, then Save and Close.</summary>
    Sub AddWaves(lengths As String(), headings As String())
        Insert("Environment Condition")
        Dim env = MyProject.Forms.EnvironmentData
        env.Sel_WaveLgt_Single.Checked = True
        For Each length In lengths
            env.Text_WaveLgt.Text = length
            env.Btn_AddLength.PerformClick()
        Next
        env.Sel_WaveAngle_Single.Checked = True
        For Each heading In headings
            env.Text_WaveAngle.Text = heading
            env.Btn_AddAngle.PerformClick()
        Next
        env.Btn_Save.PerformClick()
    End Sub

    ''' <summary>Chooses the theory in TheoriticalModel and confirms: plain, or with Morison drag.</summary>
    Sub ChooseTheory(Optional morison As Boolean = False, Optional interaction As Boolean = False)
        Insert("Mathematical Model")
        Dim theory = MyProject.Forms.TheoriticalModel
        theory.Morison.Checked = morison
        theory.Sel_Interaction.Checked = interaction
        theory.ConfirmMath.PerformClick()
    End Sub

    ''' <summary>Pre-Execute Check List, answered Yes: Run becomes enabled when the input is complete.</summary>
    Sub CheckList()
        Answer("Yes", Sub() Insert("Pre-Execute Check List"))
    End Sub

    ''' <summary>Starts the run and pumps messages until the worker is done; the closing message is answered.</summary>
    Sub RunAndWait(main As Main_Form, start As Action)
        Project.Answer("OK", Sub()
                                 start()
                                 Dim limit = Now.AddMinutes(2)
                                 While main.BackgroundWorker1.IsBusy AndAlso Now < limit
                                     Application.DoEvents()
                                     Threading.Thread.Sleep(20)
                                 End While
                             End Sub)
        Assert.False(main.BackgroundWorker1.IsBusy)
    End Sub

    ''' <summary>
    ''' Does the action; a dialog it opens (a MsgBox, the folder browser) is answered with the button
    ''' named. Returns the dialog's text, or Nothing when no dialog opened.
    ''' </summary>
    Function Answer(button As String, action As Action) As String
        Dim said As String = Nothing
        Dim watch As New Timer With {.Interval = 100}
        AddHandler watch.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                If box Is Nothing Then Return
                watch.Stop()
                said = String.Join(vbLf, box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                                   Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(box))))
                Dim pick = Buttons(box).FirstOrDefault(Function(b) b.Text.Replace("&", "") = button)
                If pick IsNot Nothing Then pick.PerformClick() Else box.Close()
            End Sub
        watch.Start()
        Try
            action()
        Finally
            watch.Dispose()
        End Try
        Return said
    End Function

    Private Function Buttons(parent As Control) As IEnumerable(Of Button)
        Return parent.Controls.OfType(Of Button)().Concat(parent.Controls.Cast(Of Control)().SelectMany(Function(c) Buttons(c)))
    End Function

End Module

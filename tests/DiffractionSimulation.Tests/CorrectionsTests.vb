Imports System.Numerics
Imports Diffraction_Simulation.My

''' <summary>
''' The corrections and the multi-body interaction, run from the main window on
''' coarse cylinders (diameter 1, draught 0.3) whose heave resonance lies near the wave length 4,
''' the interaction one beside an ellipsoid.
''' </summary>
Public Class CorrectionsTests

    ''' <summary>Morison drag damps the heave near resonance: the plain run, then the same project with the drag.</summary>
    <Fact>
    Sub MorisonDragDampsTheHeaveNearResonance()
        InProject(Sub(folder, main)
                      Project.AddModels(Sub(m) Project.SaveCylinder(m))
                      Project.AddWaves({"4", "20"}, {"0"})
                      Dim plain = Heave(main, Sub() Project.ChooseTheory())
                      Dim drag = Heave(main, Sub() Project.ChooseTheory(morison:=True))
                      Assert.InRange(drag(1), 0.5 * plain(1), 0.9 * plain(1))
                      Assert.InRange(drag(2), 0.95 * plain(2), 1.05 * plain(2))
                  End Sub)
    End Sub

    ''' <summary>
    ''' Viscous damping (damping ratio 5 %, natural period 1.5 s, multiplier 1) adds to the heave
    ''' damping Mult*Zeta/100*(1 + A33)*(2 PI/Tn)/W, over RHO*W*VOL as the run's damping is given.
    ''' </summary>
    <Fact>
    Sub ViscousDampingAddsToTheHeaveDamping()
        InProject(Sub(folder, main)
                      Project.AddModels(Sub(m) Project.SaveCylinder(m))
                      Project.AddWaves({"4"}, {"0"})
                      Dim plain = Heave(main, Sub() Project.ChooseTheory())
                      Dim viscous = Heave(main, Sub()
                                                    Project.Insert("Mathematical Model")
                                                    Dim theory = MyProject.Forms.TheoriticalModel
                                                    theory.Visc.Checked = True
                                                    theory.List_ModelData.Items(0).Focused = True
                                                    theory.DamRat.Text = "5" : theory.NatFre.Text = "1.5" : theory.Mult.Text = "1"
                                                    theory.Btn_AddViscous.PerformClick()
                                                    theory.ConfirmMath.PerformClick()
                                                End Sub)
                      Dim a33 = CDbl(Field(main, "AddMass").GetValue(1, 1, 3, 3)), b33 = CDbl(Field(main, "Damping").GetValue(1, 1, 3, 3))
                      Dim vo = CDbl(Project.Field(main, "AWLVOL")) / (2 * Math.PI / 4)
                      Dim w = 2 * Math.PI / Math.Sqrt(4 * 2 * Math.PI / 9.81)
                      Dim expected = vo * CDbl(Field(main, "FORAMP").GetValue(1, 1, 1, 3)) /
                                     Complex.Abs(New Complex(vo - 1 - a33, b33 + 0.05 * (1 + a33) * (2 * Math.PI / 1.5) / w))
                      Assert.InRange(viscous(1), expected * 0.999999, expected * 1.000001)
                      Assert.True(viscous(1) < 0.9 * plain(1))
                  End Sub)
    End Sub

    ''' <summary>
    ''' A cylinder and an ellipsoid side by side with interaction: each model's interaction files
    ''' hold finite motions and forces that differ from the body alone (its neighbour's waves sway
    ''' it in head seas), the export adds the InteractionMotionRAO sheet, and the viewer shows the
    ''' interaction motion.
    ''' </summary>
    <Fact>
    Sub InteractionGivesEachBodyItsMotionInTheOthersWaves()
        InProject(Sub(folder, main)
                      Project.AddModels(Sub(m) Project.SaveCylinder(m), Sub(m) Project.SaveEllipsoid(m, sway:="2"))
                      Project.AddWaves({"4", "8"}, {"0", "90"})
                      Project.ChooseTheory(interaction:=True)
                      Project.CheckList()
                      Project.RunAndWait(main, Sub() main.Btn_RunExe.PerformClick())

                      For Each model In {"Model_1", "Model_2"}
                          Dim alone = Rows(folder, model, "MotionResult")
                          Dim motion = Rows(folder, model, "InteractionMotResult")
                          Dim force = Rows(folder, model, "InteractionTotForceResult")
                          Assert.Equal(4, motion.Length)
                          Assert.All(motion.Concat(force).SelectMany(Function(r) r), Sub(x) Assert.False(Double.IsNaN(x) OrElse Double.IsInfinity(x)))
                          Assert.Equal(7, force(0).Length)
                          ' Heading 0, wave length 4: sway (column 3) and heave (column 5).
                          Assert.Equal(0, alone(0)(3))
                          Assert.True(motion(0)(3) > 0.01)
                          Assert.True(Math.Abs(motion(0)(5) - alone(0)(5)) > 0.05 * alone(0)(5))
                      Next

                      Dim sheet = File.ReadAllLines(Path.Combine(folder, "Model_2", "Result.xlsx")).
                          SkipWhile(Function(l) l <> "[InteractionMotionRAO]").Skip(1).TakeWhile(Function(l) Not l.StartsWith("[")).
                          ToDictionary(Function(l) l.Split(vbTab)(0) & "," & l.Split(vbTab)(1), Function(l) l.Split(vbTab)(2))
                      Assert.Equal(Rows(folder, "Model_2", "InteractionMotResult")(0)(5), CDbl(sheet("3,6")))

                      Project.Start(folder).Btn_ViewResult.PerformClick()
                      Dim view = MyProject.Forms.Execution_Result
                      view.Combo_BodyName.SelectedItem = "MODEL_1"
                      view.Combo_Angle.SelectedIndex = 0
                      view.Combo_GraphType.SelectedItem = "Motion_RAO"
                      view.Combo_Direction.SelectedItem = "Sway"
                      view.Btn_Show.PerformClick()
                      Dim shown = view.ListView1.Items.Cast(Of ListViewItem)().Select(Function(r) CDbl(r.SubItems(2).Text))
                      Assert.Equal(Rows(folder, "Model_1", "InteractionMotResult").Take(2).Select(Function(r) r(3)), shown)
                  End Sub)
    End Sub

    ''' <summary>Chooses the theory, runs with Run enabled by the check list, and gives the heave amplitudes at heading 1.</summary>
    Private Function Heave(main As Main_Form, choose As Action) As Double()
        choose()
        Project.CheckList()
        Project.RunAndWait(main, Sub() main.Btn_RunExe.PerformClick())
        Dim motion = Field(main, "MOTAMP")
        Return Enumerable.Range(0, motion.GetLength(1)).Select(Function(wave) CDbl(motion.GetValue(1, wave, 1, 3))).ToArray()
    End Function

    ''' <summary>The data rows of a result file (blocks of a heading line, a title line and rows), as numbers.</summary>
    Private Function Rows(folder As String, model As String, name As String) As Double()()
        Return File.ReadAllText(Path.Combine(folder, model, name)).Split(vbCr).Select(Function(l) l.Trim()).
            Where(Function(l) l <> "" AndAlso Char.IsDigit(l(0))).
            Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) Double.Parse(x)).ToArray()).ToArray()
    End Function

    Private Function Field(main As Main_Form, name As String) As Array
        Return DirectCast(Project.Field(main, name), Array)
    End Function

    ''' <summary>Runs the test body on the UI thread on a new project folder with the main window on it.</summary>
    Private Sub InProject(body As Action(Of String, Main_Form))
        Project.InFolder(Sub(folder) body(folder, Project.Start(folder)))
    End Sub

End Class

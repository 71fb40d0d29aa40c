' Loads the computed hydrodynamic results of every model into shared arrays when the form opens,
' then lets the user pick a model, wave angle, graph type and direction and hands those picks to a
' result routine. Load runs in a fixed order: it builds the Sel_Direct lookup table, takes the
' project folder, reads wave conditions, reads all result files, and then fills the combo boxes.
' Btn_Show_Click turns the combo selections into the shared indices Show_Body, Show_Angle,
' Show_Dir, Show_Dir1 and Show_Dir2. The graph type handler uses Sel_Direct to decide which
' direction labels are offered.
Imports System.Numerics

Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    'Processing steps
    Private Sub Execution_Result_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
    End Sub
    Private Sub Execution_Result_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Rows 1 to 3 and columns 1 to 10 are used; row 1 fills all ten columns, while rows 2 and
        ' 3 fill only columns 1 to 6.
        ReDim Sel_Direct(3, 10)
        Call Sel_Dir()
        '
        FolderAdd = Main_Form.ProjectFolder.Text
        Call ReadWaveCond()
        ' Read_Executed_Result sizes its arrays from the counts in Wlength(0) and WAng(0), and
        ' Start_Func_Control lists Wlength and WAng entries, so both run after ReadWaveCond.
        Call Read_Executed_Result()
        Call Start_Func_Control()
    End Sub

    Private Sub Sel_Dir()
        ' Row 1 holds matrix index pairs. Btn_Show_Click reads the digits at character positions 2
        ' and 4, so each pair must keep the single-digit "(i,j)" form.
        Sel_Direct(1, 1) = "(1,1)"
        Sel_Direct(1, 2) = "(1,5)"
        Sel_Direct(1, 3) = "(5,1)"
        Sel_Direct(1, 4) = "(5,5)"
        Sel_Direct(1, 5) = "(2,2)"
        Sel_Direct(1, 6) = "(2,4)"
        Sel_Direct(1, 7) = "(4,2)"
        Sel_Direct(1, 8) = "(4,4)"
        Sel_Direct(1, 9) = "(3,3)"
        Sel_Direct(1, 10) = "(6,6)"
        ' Row 2 names the six motion components, in the order that gives Show_Dir 1 to 6.
        Sel_Direct(2, 1) = "Surge"
        Sel_Direct(2, 2) = "Sway"
        Sel_Direct(2, 3) = "Heave"
        Sel_Direct(2, 4) = "Roll"
        Sel_Direct(2, 5) = "Pitch"
        Sel_Direct(2, 6) = "Yaw"
        ' Row 3 names the six drift components; Show_Dir is the position of the chosen name here.
        Sel_Direct(3, 1) = "Difrct_X"
        Sel_Direct(3, 2) = "Difrct_Y"
        Sel_Direct(3, 3) = "Difrct_MZ"
        Sel_Direct(3, 4) = "Free_X"
        Sel_Direct(3, 5) = "Free_Y"
        Sel_Direct(3, 6) = "Free_MZ"
    End Sub


    Private Sub Read_Executed_Result()
        ' Each array is sized by model count, wavelength count, angle count and component count
        ' taken from SetChk.Status(1), Wlength(0) and WAng(0), so indices from 1 up to each count
        ' fit.
        ReDim MOTAMP(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        ReDim MOTPHA(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        ReDim FORAMP(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        ReDim FORPHA(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        ' The drift arrays keep only three components per entry.
        ReDim Drift_Fix(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 3)
        ReDim Drift_Free(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 3)
        ' These matrices have no angle dimension: each holds a 6 by 6 matrix per model and
        ' wavelength.
        ReDim AddMass(SetChk.Status(1), CInt(Wlength(0)), 6, 6)
        ReDim Damping(SetChk.Status(1), CInt(Wlength(0)), 6, 6)
        ReDim Chk_Pres(SetChk.Status(1), CInt(Wlength(0)), 6, 6)
        ReDim Chk_Ener(SetChk.Status(1), CInt(Wlength(0)), 6, 6)
        ReDim Chk_Err(SetChk.Status(1), CInt(Wlength(0)), 6, 6)

        ReDim HNR_Radia(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        ReDim HNR_WExi(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        ' The interaction arrays are allocated only when Sel_Inter is 1 and there is more than one
        ' model. Btn_Show_Click uses the same test before calling the interaction routines.
        If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
            ReDim IntMotAmp(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
            ReDim IntMotPhs(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
            ReDim IntForAmp(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
            ReDim IntForPhs(SetChk.Status(1), CInt(Wlength(0)), CInt(WAng(0)), 6)
        End If

        For I = 1 To SetChk.Status(1)
            ' A fresh FILE array is made for each model and passed to every reader called for that
            ' model.
            Dim FILE(13) As String
            Call Read_MotionResult(I, FILE)
            If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
                Call Read_InterMotResult(I, FILE)
                Call Read_InterForResult(I, FILE)
            End If
            Call Read_ForceResult(I, FILE)
            Call Read_DriftResult(I, FILE)
            Call Read_AddMDampResult(I, FILE)
            Call Read_EnergyResult(I, FILE)
            Call Read_HaskindNewmanResult(I, FILE)
        Next I
    End Sub

    ''' <summary>
    ''' Fills HNR_Radia and HNR_WExi for model Bn from its HaskindNewman file, and TableTitle(1..6)
    ''' from its title line.
    ''' </summary>
    Private Sub Read_HaskindNewmanResult(ByVal Bn, ByRef TableTitle)
        ' The path is FolderAdd\Model_<Bn>\HaskindNewman; for example, Bn = 2 gives
        ' ...\Model_2\HaskindNewman.
        Read_HaskindNewmanFile(FolderAdd & "\Model_" & Bn & "\HaskindNewman", Bn, Wlength(0), WAng(0), HNR_Radia, HNR_WExi, TableTitle)
    End Sub

    Private Sub Start_Func_Control()

        'Show Structure-List
        Combo_BodyName.Items.Clear()
        For I = 1 To SetChk.Status(1)

            Combo_BodyName.Items.Add("MODEL_" & I)
            Combo_BodyNameV.Items.Add("MODEL_" & I)

        Next
        'Show Angle-List
        For I = 1 To WAng(0)
            ' Items are the raw WAng values, and Btn_Show_Click matches the selection against
            ' WAng(A) to get the angle index.
            Combo_Angle.Items.Add(WAng(I))
            Combo_AngleV.Items.Add(WAng(I))
        Next
        For I = 1 To Wlength(0)
            Combo_Wavelength.Items.Add(Wlength(I))
        Next
        'Show Type of Graph
        Combo_GraphType.Items.Clear()

        ' These strings must match the literals tested in Combo_GraphType_SelectedIndexChanged and
        ' Btn_Show_Click exactly.
        Combo_GraphType.Items.Add("Motion_RAO")
        Combo_GraphType.Items.Add("Exciting_Force")
        Combo_GraphType.Items.Add("Added_Mass")
        Combo_GraphType.Items.Add("Damping")
        Combo_GraphType.Items.Add("Drift_Force")
        Combo_GraphType.Items.Add("Energy_Relation")
        Combo_GraphType.Items.Add("Haskind-Newmann_Relation")


        Combo_VisualTypeV.Items.Add("Pressure Distribution")
        Combo_VisualTypeV.Items.Add("Radiation Wave")
        Combo_VisualTypeV.Items.Add("Motion Animation")


    End Sub

    Private Sub Combo_GraphType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_GraphType.SelectedIndexChanged
        ' The items and text are cleared so that a direction from the previous graph type cannot
        ' stay selected.
        Combo_Direction.Items.Clear()
        Combo_Direction.Text = Nothing
        If Combo_GraphType.SelectedItem = "Motion_RAO" Then
            For I = 1 To 6
                Combo_Direction.Items.Add(Sel_Direct(2, I))
            Next

        ElseIf Combo_GraphType.SelectedItem = "Exciting_Force" Then
            For I = 1 To 6
                Combo_Direction.Items.Add(Sel_Direct(2, I))
            Next
        ElseIf Combo_GraphType.SelectedItem = "Added_Mass" Then
            ' Added mass, damping and energy results are indexed by matrix pairs, so these types
            ' list all ten pairs from row 1.
            For I = 1 To 10

                Combo_Direction.Items.Add(Sel_Direct(1, I))
            Next


        ElseIf Combo_GraphType.SelectedItem = "Damping" Then
            For I = 1 To 10

                Combo_Direction.Items.Add(Sel_Direct(1, I))
            Next

        ElseIf Combo_GraphType.SelectedItem = "Drift_Force" Then
            ' The drift type lists the row 3 names instead of the motion names.
            For I = 1 To 6
                Combo_Direction.Items.Add(Sel_Direct(3, I))
            Next

        ElseIf Combo_GraphType.SelectedItem = "Energy_Relation" Then
            For I = 1 To 10

                Combo_Direction.Items.Add(Sel_Direct(1, I))
            Next

        ElseIf Combo_GraphType.SelectedItem = "Haskind-Newmann_Relation" Then
            For I = 1 To 6
                Combo_Direction.Items.Add(Sel_Direct(2, I))
            Next

        End If

    End Sub

    Private Sub Btn_Show_Click(sender As Object, e As EventArgs) Handles Btn_Show.Click
        ' Output from the previous display is cleared before any validation, so a rejected request
        ' leaves the graph and list empty.
        PictureBox_Graph.Image = Nothing
        ListView1.Items.Clear()
        ListView1.Columns.Clear()

        'Select the Structure model
        Show_Body = 0
        ' If no item matches, for example because nothing is selected, Show_Body stays 0 and the
        ' click is rejected.
        For A = 1 To SetChk.Status(1)
            If Combo_BodyName.SelectedItem = "MODEL_" & A Then
                Show_Body = A
                Exit For
            End If
        Next
        If Show_Body = 0 Then
            MsgBox("Please select the structure first")
            Exit Sub
        End If

        'Select the wave angle
        Show_Angle = 0
        For A = 1 To WAng(0)
            If Combo_Angle.SelectedItem = WAng(A) Then
                Show_Angle = A
                Exit For
            End If
        Next
        ' The empty-text test is made in addition to the index match.
        If (Show_Angle = 0) Or (Combo_Angle.Text = Nothing) Then
            MsgBox("Please select the wave angle first")
            Exit Sub
        End If

        'Select the direction
        Show_Dir = 0
        Show_Dir1 = 0
        Show_Dir2 = 0

        'Show result of the Motion RAO
        If Combo_GraphType.SelectedItem = "Motion_RAO" Then

            ' If no direction is chosen, Show_Dir stays 0 and the routine below is still called
            ' with 0.
            For A = 1 To 6
                If Combo_Direction.SelectedItem = Sel_Direct(2, A) Then
                    Show_Dir = A
                    Exit For
                End If
            Next
            ' Sel_Inter picks the plain or the interaction result; one model has no interaction
            ' result, as Read_Executed_Result reads it only for more than one.
            If SetChk.Sel_Inter = 0 Or SetChk.Status(1) = 1 Then
                Call Result_RAO(Show_Dir)
            End If
            If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
                Call Result_Inter_RAO(Show_Dir)
            End If

            'Show result of the Wave Exciting Force
        ElseIf Combo_GraphType.SelectedItem = "Exciting_Force" Then

            For A = 1 To 6
                If Combo_Direction.SelectedItem = Sel_Direct(2, A) Then
                    Show_Dir = A
                    Exit For
                End If
            Next
            If SetChk.Sel_Inter = 0 Or SetChk.Status(1) = 1 Then
                Call Result_Excit_Force(Show_Dir)
            End If
            If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
                Call Result_InterExcit_Force(Show_Dir)
            End If

            'Show result of the Added Mass
        ElseIf Combo_GraphType.SelectedItem = "Added_Mass" Then

            ' If no direction is chosen, no routine runs and Show_Dir1 and Show_Dir2 stay 0, which
            ' triggers the message at the end.
            If Combo_Direction.SelectedItem <> Nothing Then
                Dim SelItem As String = Combo_Direction.SelectedItem
                ' For "(2,4)", Left(…, 2) gives "(2" and Right(…, 1) gives "2", so Show_Dir1 = 2;
                ' Left(…, 4) gives "(2,4" and Right(…, 1) gives "4", so Show_Dir2 = 4.
                Show_Dir1 = Strings.Right(Strings.Left(SelItem, 2), 1)
                Show_Dir2 = Strings.Right(Strings.Left(SelItem, 4), 1)

                Call Result_AddedMass(Show_Dir1, Show_Dir2)
            End If
            'Show result of the Damping 
        ElseIf Combo_GraphType.SelectedItem = "Damping" Then


            If Combo_Direction.SelectedItem <> Nothing Then
                Dim SelItem As String = Combo_Direction.SelectedItem
                Show_Dir1 = Strings.Right(Strings.Left(SelItem, 2), 1)
                Show_Dir2 = Strings.Right(Strings.Left(SelItem, 4), 1)

                Call Result_Damping(Show_Dir1, Show_Dir2)
            End If
            'Show result of the Drift Force
        ElseIf Combo_GraphType.SelectedItem = "Drift_Force" Then
            For A = 1 To 6
                If Combo_Direction.SelectedItem = Sel_Direct(3, A) Then
                    Show_Dir = A
                    Exit For
                End If
            Next
            ' The drift and Haskind-Newman routines have no interaction variant and are called
            ' whatever Sel_Inter is.
            Call Result_DriftForce(Show_Dir)

            'Show result of the Energy Relation
        ElseIf Combo_GraphType.SelectedItem = "Energy_Relation" Then
            If Combo_Direction.SelectedItem <> Nothing Then
                Dim SelItem As String = Combo_Direction.SelectedItem
                Show_Dir1 = Strings.Right(Strings.Left(SelItem, 2), 1)
                Show_Dir2 = Strings.Right(Strings.Left(SelItem, 4), 1)
                Call Result_EnergyRelation(Show_Dir1, Show_Dir2)
            End If

            'Show result of the Haskind-Newmann Relation
        ElseIf Combo_GraphType.SelectedItem = "Haskind-Newmann_Relation" Then

            For A = 1 To 6
                If Combo_Direction.SelectedItem = Sel_Direct(2, A) Then
                    Show_Dir = A
                    Exit For
                End If
            Next
            Call Result_HasNewRel(Show_Dir)
        End If
        ' All three indices stay 0 when no direction matched or no graph type was chosen. For
        ' single-index types, the result routine has already been called with 0 by this point.
        If (Show_Dir = 0) And (Show_Dir1 = 0) And (Show_Dir2 = 0) Then
            MsgBox("Please select the direction of motion or type of graph to display")
        End If

    End Sub

End Class

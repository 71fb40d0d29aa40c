Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    '-----------------------Global Variable-------------------------

    '1st Index 0-for Full Direction, 1-for Surge, Sway and Heave, 2-Roll,Pitch and Yaw
    '          4-Surge and Sway on Center, 5-Heave on Centre, 6-Forward and Athwart on Centre
    'For Graph Displaying 0-no need 2 Axises, 1-with 2 Axises Showing Phase Angle
    'Lable_Num 1-Motion Amplitude and Phase, 2-Exciting Force and Phase, Added Mass
    '          3-CheckResponse Pressure and Energy with Error, 2 Y-Axis
    '          4-HasNewRelation

    'For Result of Response Amplitude and Phase 
    Private Sub Result_RAO(ByVal Dir)      'Selection of Motion by Direction
        ' Element 0 of Wlength holds the number of wavelengths and the values sit at 1 to that
        ' count, so each ReDim sized to Wlength(0) leaves index 0 of the graph arrays unused.
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), Phase(Wlength(0)), ListName(3)
        ' The range starts at zero, not at the first value, so the plotted range always includes
        ' zero. For example, amplitudes of 2 to 5 give Y_Min 0 and Y_Max 5.
        Y_Max = 0
        Y_Min = 0
        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Axis(i) = MOTAMP(Show_Body, i, Show_Angle, Dir)        'wlength,body, degree,for Surge
            Phase(i) = MOTPHA(Show_Body, i, Show_Angle, Dir)

            If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
            If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
        Next

        ListName(1) = "Wavelength (m/m)"
        ' Directions 1 to 3 are translations, shown in m/m. Higher directions are rotations, shown
        ' in Deg/Deg.
        If Dir <= 3 Then
            ListName(2) = "RAO_" & Sel_Direct(2, Dir) & " (m/m)"
        Else
            ListName(2) = "RAO_" & Sel_Direct(2, Dir) & " (Deg/Deg)"
        End If

        ListName(3) = "Motion Phase_" & Sel_Direct(2, Dir) & " (Deg)"

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs RAO_" & Sel_Direct(2, Dir)

        Header_ListView(ListView1, 3)       'Put Header and Arange Column Width
        Show_Result(2)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_Inter_RAO(ByVal Dir)      'Selection of Motion by Direction, Interpolation
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), Phase(Wlength(0)), ListName(3)
        Y_Max = 0
        Y_Min = 0
        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Axis(i) = IntMotAmp(Show_Body, i, Show_Angle, Dir)        'wlength,body, degree,for Surge
            Phase(i) = IntMotPhs(Show_Body, i, Show_Angle, Dir)

            If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
            If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
        Next

        ListName(1) = "Wavelength (m/m)"
        If Dir <= 3 Then
            ListName(2) = "RAO_" & Sel_Direct(2, Dir) & " (m/m)"
        Else
            ListName(2) = "RAO_" & Sel_Direct(2, Dir) & " (Deg/Deg)"
        End If


        ListName(3) = "Motion Phase_" & Sel_Direct(2, Dir) & " (Deg)"

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs RAO_" & Sel_Direct(2, Dir)

        Header_ListView(ListView1, 3)       'Put Header and Arange Column Width
        Show_Result(2)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_Excit_Force(ByVal Dir)      'Selection of Exciting Force by Direction
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), Phase(Wlength(0)), ListName(3)
        Y_Max = 0
        Y_Min = 0
        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Axis(i) = FORAMP(Show_Body, i, Show_Angle, Dir)        'wlength,body, degree,for Surge
            Phase(i) = FORPHA(Show_Body, i, Show_Angle, Dir)

            If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
            If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
        Next

        ListName(1) = "Wavelength (m/m)"

        If Dir <= 3 Then
            ListName(2) = "Exciting Force_" & Sel_Direct(2, Dir) & ", F/(ρgςA_w)"
        Else
            ListName(2) = "Exciting Force_" & Sel_Direct(2, Dir) & ", F/(ρgςA_wL)"
        End If

        ListName(3) = "Force Phase_" & Sel_Direct(2, Dir) & " (Deg)"

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs RAO_" & Sel_Direct(2, Dir)

        Header_ListView(ListView1, 3)       'Put Header and Arange Column Width
        Show_Result(2)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_InterExcit_Force(ByVal Dir)      'Selection of Exciting Force by Direction Interpolation
        ' Phase is ReDim'd here but never filled, so every phase entry stays zero.
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), Phase(Wlength(0)), ListName(3)
        Y_Max = 0
        Y_Min = 0
        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Axis(i) = IntForAmp(Show_Body, i, Show_Angle, Dir)        'wlength,body, degree,for Surge

            If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
            If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
        Next

        ListName(1) = "Wavelength (m/m)"

        If Dir <= 3 Then
            ListName(2) = "Exciting Force_" & Sel_Direct(2, Dir) & ", B/(ρgςA_w)"
        Else
            ListName(2) = "Exciting Force_" & Sel_Direct(2, Dir) & ", B/(ρgςA_wL)"
        End If

        ListName(3) = "Force Phase_" & Sel_Direct(2, Dir) & " (Deg)"

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs Exciting Force_" & Sel_Direct(2, Dir)

        Header_ListView(ListView1, 3)       'Put Header and Arange Column Width
        ' Unlike the direct exciting-force view, this view uses Show_Result(1), and only Y_Axis is
        ' filled for it.
        Show_Result(1)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_AddedMass(ByVal Dir1, ByVal Dir2)      'Selection of Added Mass Direction
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), ListName(2)
        Y_Max = 0
        Y_Min = 0
        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Axis(i) = AddMass(Show_Body, i, Dir1, Dir2)        'wlength,body, degree,for Surge

            If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
            If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
        Next

        ListName(1) = "Wavelength (m/m)"
        If Dir2 <= 3 Then
            ListName(2) = "AddedMass_(" & Dir1 & "," & Dir2 & ") , ∆/(ρ∇)"
        Else
            ListName(2) = "AddedMass_(" & Dir1 & "," & Dir2 & "), F/(ρ∇L)"
        End If

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs AddedMass_(" & Dir1 & "," & Dir2 & ")"

        Header_ListView(ListView1, 2)       'Put Header and Arange Column Width
        Show_Result(1)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_Damping(ByVal Dir1, ByVal Dir2)      'Selection of Damping Direction
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), ListName(2)
        Y_Max = 0
        Y_Min = 0
        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Axis(i) = Damping(Show_Body, i, Dir1, Dir2)        'wlength,body, degree,for Surge

            If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
            If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
        Next

        ListName(1) = "Wavelength (m/m)"
        If Dir2 <= 3 Then
            ListName(2) = "Damping_(" & Dir1 & "," & Dir2 & ") , B/(ρw∇)"
        Else
            ListName(2) = "Damping_(" & Dir1 & "," & Dir2 & ") , B/(ρw∇L)"
        End If

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs Damping_(" & Dir1 & "," & Dir2 & ")"

        Header_ListView(ListView1, 2)       'Put Header and Arange Column Width
        Show_Result(1)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_DriftForce(ByVal Dir)      'Selection of Drift Force by Direction
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), ListName(2)
        Y_Max = 0
        Y_Min = 0
        ' Directions 1 to 3 are the fixed body's components and 4 to 6 the free body's, as the
        ' Sel_Direct(3, Dir) labels say. A direction above 6 fills nothing, so every Y value and
        ' both limits stay zero.
        If Dir <= 3 Then
            For i = 1 To Wlength(0)
                X_Axis(i) = Wlength(i)
                Y_Axis(i) = Drift_Fix(Show_Body, i, Show_Angle, Dir)        'wlength, body, degree, for Surge
                If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
                If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
            Next
        ElseIf Dir <= 6 Then            'For Pitch around COG Position
            For i = 1 To Wlength(0)
                X_Axis(i) = Wlength(i)
                ' Dir - 3 maps 4, 5 and 6 back to components 1, 2 and 3 of Drift_Free.
                Y_Axis(i) = Drift_Free(Show_Body, i, Show_Angle, Dir - 3)        'wlength, body, degree, for Surge
                If Y_Max < Y_Axis(i) Then Y_Max = Y_Axis(i)
                If Y_Min > Y_Axis(i) Then Y_Min = Y_Axis(i)
            Next
        End If

        ListName(1) = "Wavelength (m/m)"
        ' Directions 3 and 6 are normalised by L^2. The others are normalised by L.
        If Dir = 3 Or Dir = 6 Then
            ListName(2) = Sel_Direct(3, Dir) & ", F/(ρgς^2.L^2)"
        Else
            ListName(2) = Sel_Direct(3, Dir) & ", F/(ρgς^2.L)"
        End If

        Graph_Axis = ListName(2)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs " & Sel_Direct(3, Dir)
        Header_ListView(ListView1, 2)       'Put Header and Arange Column Width
        Show_Result(1)                       'Result Showing by Lable Index
        DrawGraph_1(0)                      'Graph Drawing with Phase versus Amp
    End Sub

    Private Sub Result_EnergyRelation(ByVal Dir1, ByVal Dir2)      'Selection of Energy Relation
        ' Y_Array row 0 is not a series: Y_Array(0, 0) carries the number of series rows that
        ' follow (3 here).
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), Y_Array(3, Wlength(0)), ListName(4), Y_AxisNum(2), Lable_Num(2)
        Y_Array(0, 0) = 3
        Y_Max = 0
        Y_Min = 0

        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            Y_Array(1, i) = Chk_Pres(Show_Body, i, Dir1, Dir2)        'wlength,body,dir1,dir2
            Y_Array(2, i) = Chk_Ener(Show_Body, i, Dir1, Dir2)
            Y_Array(3, i) = Chk_Err(Show_Body, i, Dir1, Dir2)
            Y_Axis(i) = Chk_Err(Show_Body, i, Dir1, Dir2)

            ' Only the pressure and energy rows set the range. The error in % goes to Y_Axis for
            ' the second axis, so its scale does not stretch the first.
            If Y_Max < Y_Array(1, i) Then Y_Max = Y_Array(1, i)
            If Y_Min > Y_Array(1, i) Then Y_Min = Y_Array(1, i)
            If Y_Max < Y_Array(2, i) Then Y_Max = Y_Array(2, i)
            If Y_Min > Y_Array(2, i) Then Y_Min = Y_Array(2, i)
        Next

        ListName(1) = "Wavelength (m/m)"
        ListName(2) = "By Pressure"
        ListName(3) = "By Energy"
        ListName(4) = "Error (%)"
        Graph_Axis = ListName(4)        'Parameter for Drawing Graph
        Graph_Name = "Error Check by Comparison between Pressure Integration and Energy Integration"

        Header_ListView(ListView1, 4)       'Put Header and Arange Column Width
        Show_Result(3)                       'Result Showing by Lable Index
        ' The ReDim above cleared Lable_Num and Y_AxisNum to zero, so they are refilled on every
        ' call before DrawGraph_2. Each Y_AxisNum entry names the Y_Array row drawn for that
        ' series.
        Lable_Num(1) = 2
        Lable_Num(2) = 3
        Y_AxisNum(1) = 1
        Y_AxisNum(2) = 2
        DrawGraph_2(0)                      'Graph Drawing with Pressure and Energy
    End Sub

    Private Sub Result_HasNewRel(ByVal Dir)      'Selection of Radiation and Diffraction Force by Direction
        ReDim X_Axis(Wlength(0)), Y_Axis(Wlength(0)), Y_Array(4, Wlength(0)), ListName(5), Y_AxisNum(2), Lable_Num(2)
        ' Four series rows follow: radiation amplitude and phase, then diffraction amplitude and
        ' phase.
        Y_Array(0, 0) = 4
        Y_Max = 0
        Y_Min = 0

        For i = 1 To Wlength(0)
            X_Axis(i) = Wlength(i)
            ' Amplitude is the complex modulus. For example, 3 + 4i gives 5.
            Y_Array(1, i) = Math.Sqrt(HNR_Radia(Show_Body, i, Show_Angle, Dir).Real ^ 2 + HNR_Radia(Show_Body, i, Show_Angle, Dir).Imaginary ^ 2)        'wlength,body,angle,dof
            ' Math.Atan2 returns the phase in radians between -π and π, not in degrees. For
            ' example, 3 + 4i gives about 0.927.
            Y_Array(2, i) = Math.Atan2(HNR_Radia(Show_Body, i, Show_Angle, Dir).Imaginary, HNR_Radia(Show_Body, i, Show_Angle, Dir).Real)
            Y_Array(3, i) = Math.Sqrt(HNR_WExi(Show_Body, i, Show_Angle, Dir).Real ^ 2 + HNR_WExi(Show_Body, i, Show_Angle, Dir).Imaginary ^ 2)
            Y_Array(4, i) = Math.Atan2(HNR_WExi(Show_Body, i, Show_Angle, Dir).Imaginary, HNR_WExi(Show_Body, i, Show_Angle, Dir).Real)
            Y_Axis(i) = Y_Array(3, i)

            ' Only the two amplitude rows (1 and 3) set the range. The phases in rows 2 and 4 are
            ' left out of Y_Max and Y_Min.
            If Y_Max < Y_Array(1, i) Then Y_Max = Y_Array(1, i)
            If Y_Min > Y_Array(1, i) Then Y_Min = Y_Array(1, i)
            If Y_Max < Y_Array(3, i) Then Y_Max = Y_Array(3, i)
            If Y_Min > Y_Array(3, i) Then Y_Min = Y_Array(3, i)
        Next

        ListName(1) = "Wavelength (m/m)"
        ListName(2) = "Radiation_Amplitude"
        ListName(3) = "Radiation_Phase"
        ListName(4) = "Diffraction_Amplitude"
        ListName(5) = "Diffraction_Phase"

        Graph_Axis = ListName(4)        'Parameter for Drawing Graph
        Graph_Name = "Wavelength Vs " & ListName(4)

        Header_ListView(ListView1, 5)       'Put Header and Arange Column Width
        Show_Result(4)                       'Result Showing by Lable Index
        ' Series labels come from ListName entries 2 and 4, which are the two amplitudes, and
        ' their data come from rows 1 and 3.
        Lable_Num(1) = 2
        Lable_Num(2) = 4
        Y_AxisNum(1) = 1
        Y_AxisNum(2) = 3
        DrawGraph_2(0)                      'Graph Drawing with Amp and Phase
    End Sub

End Class

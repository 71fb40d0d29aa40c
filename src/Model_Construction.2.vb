' A modelling form where the user picks one of four body types (ellipsoid, cylinder,
' semi-submersible, ship hull) by checking an option, builds its panel mesh, and saves the mesh
' and hydrostatic data as a numbered model folder. Each option's CheckedChanged handler switches
' the tab control, and the semi-submersible option also sets the lock state of the hydrostatic
' inputs. The generate button runs the mesh routine for the first checked type and then draws the
' model. The modify and update buttons switch the inputs between editable and locked; update
' parses them and non-dimensionalises them into shared fields that Save_Model later writes.
' Save_Model also writes the shared mesh arrays into a new Model_N folder under FolderAdd and adds
' a row to List_ModelCreated. Load rebuilds that list from the existing Model_ folders, and
' FormClosed records the model count in the project status file.
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the option becomes checked; unchecking it leaves the selected tab unchanged.
    ''' </summary>
    Private Sub ELLIPSOID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ELLIPSOID.CheckedChanged
        If ELLIPSOID.Checked Then
            TabControl1.SelectedTab = TabPage_Ellipsoid
        End If
    End Sub
    Private Sub CYLINDER_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CYLINDER.CheckedChanged
        If CYLINDER.Checked Then
            TabControl1.SelectedTab = TabPage_Cylinder
        End If
    End Sub
    ''' <summary>
    ''' Besides switching tabs, this keeps update_hydrosta and modify_hydrosta in opposite states,
    ''' with the EXP_ inputs editable exactly when update is enabled.
    ''' </summary>
    Private Sub SEMI_SUB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEMI_SUB.CheckedChanged
        If SEMI_SUB.Checked Then
            TabControl1.SelectedTab = TabPage_Semi

            ' With EXP_DATA checked, the inputs open for entry at once; otherwise they stay locked
            ' until modify_hydrosta is clicked. OG_SEMI is not part of this group, although
            ' update_hydrosta_Click reads it.
            If EXP_DATA.Checked Then
                EXP_CB.Enabled = True
                EXP_CW.Enabled = True
                EXP_KXX.Enabled = True
                EXP_KYY.Enabled = True
                EXP_KZZ.Enabled = True
                EXP_GML.Enabled = True
                EXP_GMT.Enabled = True
                EXP_Len.Enabled = True
                EXP_BRD.Enabled = True
                Exp_Vol.Enabled = True
                EXP_WAREA.Enabled = True
                update_hydrosta.Enabled = True
                modify_hydrosta.Enabled = False
            Else
                EXP_CB.Enabled = False
                EXP_CW.Enabled = False
                EXP_KXX.Enabled = False
                EXP_KYY.Enabled = False
                EXP_KZZ.Enabled = False
                EXP_GML.Enabled = False
                EXP_GMT.Enabled = False
                EXP_Len.Enabled = False
                EXP_BRD.Enabled = False
                Exp_Vol.Enabled = False
                EXP_WAREA.Enabled = False
                update_hydrosta.Enabled = False
                modify_hydrosta.Enabled = True
            End If

        Else
            ' Unchecking the semi-submersible option locks the inputs and leaves modify_hydrosta
            ' as the only way to reopen them.
            EXP_CB.Enabled = False
            EXP_CW.Enabled = False
            EXP_KXX.Enabled = False
            EXP_KYY.Enabled = False
            EXP_KZZ.Enabled = False
            EXP_GML.Enabled = False
            EXP_GMT.Enabled = False
            EXP_Len.Enabled = False
            EXP_BRD.Enabled = False
            Exp_Vol.Enabled = False
            EXP_WAREA.Enabled = False
            update_hydrosta.Enabled = False
            modify_hydrosta.Enabled = True
        End If
    End Sub
    Private Sub Shiphull_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Shiphull.CheckedChanged
        If Shiphull.Checked Then
            TabControl1.SelectedTab = TabPage_Ship
        End If
    End Sub
#Region "Generate_Mesh"
    ''' <summary>
    ''' The checks run in order and the first checked option wins. With none checked, the handler
    ''' exits before drawing, so modify_hydrosta keeps its state.
    ''' </summary>
    Private Sub Btn_Generate_Off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Generate_Off.Click
        If ELLIPSOID.Checked Then
            ELLIP_MESH()
        ElseIf CYLINDER.Checked Then
            CYLINDER_MESH()
        ElseIf SEMI_SUB.Checked Then
            SEMI_SUB_MESH()
        ElseIf Shiphull.Checked Then
            ' In Visual Basic an empty string compares equal to Nothing, so a blank text box
            ' counts as a missing file, and both file names must be filled before Ship_MESH runs.
            If Ship_OffSFile.Text = Nothing Or Ship_PanelFile.Text = Nothing Then MsgBox("No Attached File") : Exit Sub
            Ship_MESH()
        Else
            'do nothing.
            Exit Sub
        End If
        ' Drawing and unlocking modify_hydrosta happen only after one of the mesh routines has
        ' run.
        DrawModel_MainForm()
        modify_hydrosta.Enabled = True
    End Sub
#End Region
    ''' <summary>
    ''' Reverses the locked state set by update_hydrosta_Click, so the two buttons alternate.
    ''' </summary>
    Private Sub modify_hydrosta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modify_hydrosta.Click
        EXP_CB.Enabled = True
        EXP_CW.Enabled = True
        EXP_KXX.Enabled = True
        EXP_KYY.Enabled = True
        EXP_KZZ.Enabled = True
        EXP_GML.Enabled = True
        EXP_GMT.Enabled = True
        EXP_Len.Enabled = True
        EXP_BRD.Enabled = True
        Exp_Vol.Enabled = True
        EXP_WAREA.Enabled = True
        update_hydrosta.Enabled = True
        modify_hydrosta.Enabled = False
    End Sub
    Private Sub update_hydrosta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles update_hydrosta.Click
        ' CDbl throws on empty or non-numeric text, leaving the fields enabled and the buttons
        ' unchanged.
        LEN = CDbl(EXP_Len.Text)
        BRD = CDbl(EXP_BRD.Text)
        CB = CDbl(EXP_CB.Text)
        CW = CDbl(EXP_CW.Text)
        ' The gyration radii, OG, GML and GMB are stored divided by the length. For example, with
        ' LEN = 100 and EXP_KXX = 35, KXX becomes 0.35. With LEN = 0, these Double divisions give
        ' infinity or NaN rather than throwing.
        KXX = CDbl(EXP_KXX.Text) / LEN
        KYY = CDbl(EXP_KYY.Text) / LEN
        KZZ = CDbl(EXP_KZZ.Text) / LEN
        OG = CDbl(OG_SEMI.Text) / LEN
        GML = CDbl(EXP_GML.Text) / LEN
        GMB = CDbl(EXP_GMT.Text) / LEN
        VOL = CDbl(Exp_Vol.Text)
        WAREA = CDbl(EXP_WAREA.Text)

        ' Derived ratios. With LEN = 100, VOL = 50000 and WAREA = 2000: RNON = 1000000 / 50000 =
        ' 20, DNON = 10000 / 2000 = 5, and AWLVOL = 200000 / 50000 = 4, which always equals RNON /
        ' DNON.
        RNON = LEN ^ 3 / VOL
        DNON = LEN ^ 2 / WAREA
        AWLVOL = WAREA * LEN / VOL

        ' The inputs are locked only after every parse above has succeeded.
        EXP_CB.Enabled = False
        EXP_CW.Enabled = False
        EXP_KXX.Enabled = False
        EXP_KYY.Enabled = False
        EXP_KZZ.Enabled = False
        EXP_GML.Enabled = False
        EXP_GMT.Enabled = False
        EXP_Len.Enabled = False
        EXP_BRD.Enabled = False
        Exp_Vol.Enabled = False
        EXP_WAREA.Enabled = False
        update_hydrosta.Enabled = False
        modify_hydrosta.Enabled = True
    End Sub
#Region "Save Info Function"
    Private Sub Save_Model_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Model.Click
        Dim numberofcoor, Pan_C, numpon, numline As Integer
        Dim InforStt() As Integer
        Dim SaveFD As String
        Dim IdPath_Mesh, IdPath_Hydro As String
        Dim StringbuilderDefine_Mesh, StringbuilderDefine_hydro As New System.Text.StringBuilder

        ReDim InforStt(5)

        ' Element 0 of XQ and XP holds the count of points and panels. The data sits in elements 1
        ' to that count, which the loops below rely on.
        numberofcoor = CInt(XQ(0))

        InforStt(1) = 1
        InforStt(2) = 4 + numberofcoor
        Pan_C = CInt(XP(0))
        InforStt(3) = 7 + numberofcoor + Pan_C
        InforStt(4) = 10 + numberofcoor + Pan_C * 2
        InforStt(5) = 13 + numberofcoor + Pan_C * 3

        numpon = List_ModelCreated.Items.Count
        ' The folder number is one more than the current list row count, so the list must match
        ' the folders on disk.
        SaveFD = FolderAdd & "\" & "Model_" & CStr(numpon + 1)
        My.Computer.FileSystem.CreateDirectory(SaveFD)

        IdPath_Mesh = FolderAdd & "\Model_" & CStr(numpon + 1) & "\" & "MeshInfor"

        Using saveMesh As System.IO.StreamWriter = New System.IO.StreamWriter(IdPath_Mesh)
            With StringbuilderDefine_Mesh
                .AppendLine("Coordinate " & InforStt(1) & " MeshPanel " & InforStt(2) & " CenterPoint " & InforStt(3) & " PanelArea " & InforStt(4) & " NormalVector " & InforStt(5))
                .AppendLine("Surface_Coordiname: " & numberofcoor)
                .AppendLine("Coordiname_Num X Y Z")
                For numline = 1 To numberofcoor
                    .AppendLine(numline & " " & XQ(numline) & " " & YQ(numline) & " " & ZQ(numline))
                Next
                .AppendLine("End_Coordinate")
                .AppendLine("Mesh_Information: " & Pan_C)
                .AppendLine("Panel_Num L1 L2 L3 L4")
                For numline = 1 To Pan_C
                    .AppendLine(numline & " " & L(numline, 1) & " " & L(numline, 2) & " " & L(numline, 3) & " " & L(numline, 4))
                Next
                .AppendLine("End_Panel")
                .AppendLine("CenterPoint: " & Pan_C)
                .AppendLine("Point_Num X Y Z")
                For numline = 1 To Pan_C
                    .AppendLine(numline & " " & XP(numline) & " " & YP(numline) & " " & ZP(numline))
                Next
                .AppendLine("End_CenterPoint")
                .AppendLine("PanelArea: " & Pan_C)
                .AppendLine("Coordiname_Num X Y Z")
                For numline = 1 To Pan_C
                    .AppendLine(numline & " " & DS(numline))
                Next
                .AppendLine("End_PanelArea")
                .AppendLine("NormalVector: " & Pan_C)
                .AppendLine("NormalVector_Num X Y Z")
                For numline = 1 To Pan_C
                    ' Each panel row writes all six VNDS components, from first index 1 through 6.
                    .AppendLine(numline & " " & VNDS(1, numline) & " " & VNDS(2, numline) & " " & VNDS(3, numline) & " " & VNDS(4, numline) & " " & VNDS(5, numline) & " " & VNDS(6, numline))
                Next
                .AppendLine("End_NormalVector")
            End With
            saveMesh.Write(CrLfText(StringbuilderDefine_Mesh.ToString()))
        End Using
        StringbuilderDefine_Mesh.Clear()

        IdPath_Hydro = FolderAdd & "\Model_" & CStr(numpon + 1) & "\" & "Hydrostatic"
        Using SaveHydrostatic As System.IO.StreamWriter = New System.IO.StreamWriter(IdPath_Hydro)
            With StringbuilderDefine_hydro
                .AppendLine("Length: " & LEN)
                .AppendLine("Breadth: " & BRD)
                .AppendLine("CB: " & CB)
                .AppendLine("CW: " & CW)
                .AppendLine("KXX: " & KXX)
                .AppendLine("KYY: " & KYY)
                .AppendLine("KZZ: " & KZZ)
                .AppendLine("OG: " & OG)
                .AppendLine("GML: " & GML)
                .AppendLine("GMB: " & GMB)
                .AppendLine("Volume: " & VOL)
                .AppendLine("WaterplanArea: " & WAREA)
                .AppendLine("RNON: " & RNON)
                .AppendLine("DNON: " & DNON)
                .AppendLine("AWLVOL: " & AWLVOL)

                ' These three values are written as raw text, without parsing or scaling by LEN.
                .AppendLine("Initial_Surge_Position: " & Post_Surge.Text)
                .AppendLine("Initial_Sway_Position: " & Post_Sway.Text)
                .AppendLine("Heading_Angle: " & HeadAngle.Text)

                ' This check and the list entry below record the model type, or
                ' "No Define Model" when none is checked.
                If ELLIPSOID.Checked = True Then
                    .AppendLine("Ellipsoid")
                ElseIf CYLINDER.Checked = True Then
                    .AppendLine("Cylinder")
                ElseIf SEMI_SUB.Checked = True Then
                    .AppendLine("Semi-Submersible")
                ElseIf Shiphull.Checked = True Then
                    .AppendLine("Ship Hull")
                Else
                    .AppendLine("No Define Model")
                End If

                ' Trailer line marking which values were divided by length before saving.
                .AppendLine("All Number Already non-dimensional except Initial_Surge_Position and Initial_Sway_Position")
            End With
            SaveHydrostatic.Write(CrLfText(StringbuilderDefine_hydro.ToString()))
        End Using
        StringbuilderDefine_hydro.Clear()

        ' The row number numpon + 1 matches the Model_N folder just written, so a later save gets
        ' the next number.
        objLI = List_ModelCreated.Items.Add(CStr(numpon + 1))
        If ELLIPSOID.Checked = True Then
            objLI.SubItems.Add("Ellipsoid")
        ElseIf CYLINDER.Checked = True Then
            objLI.SubItems.Add("Cylinder")
        ElseIf SEMI_SUB.Checked = True Then
            objLI.SubItems.Add("Semi-Submersible")
        ElseIf Shiphull.Checked = True Then
            objLI.SubItems.Add("Ship Hull")
        Else
            objLI.SubItems.Add("No Define Model")
        End If
    End Sub
#End Region

#Region "Form Open and Close"
    ''' <summary>
    ''' Rewrites ProjStat in the General folder with four title/status pairs and the interaction
    ''' selection, after setting the first status to the number of listed models. It then asks
    ''' Main_Form to rearrange its list.
    ''' </summary>
    Private Sub Model_Construction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim numpon As Integer
        Dim ProjLog As String
        Dim SettingProj As New System.Text.StringBuilder
        numpon = List_ModelCreated.Items.Count
        ProjLog = FolderAdd & "\" & "General" & "\" & "ProjStat"

        If My.Computer.FileSystem.FileExists(ProjLog) = True Then
            My.Computer.FileSystem.DeleteFile(ProjLog)
        End If

        ' Status(1) must be set before the file is written, because the first line records it.
        SetChk.Status(1) = numpon
        Using vSettingProj As New System.IO.StreamWriter(ProjLog)
            With SettingProj
                .AppendLine(SetChk.Title(1) & " " & SetChk.Status(1))
                .AppendLine(SetChk.Title(2) & " " & SetChk.Status(2))
                .AppendLine(SetChk.Title(3) & " " & SetChk.Status(3))
                .AppendLine(SetChk.Title(4) & " " & SetChk.Status(4))

                .AppendLine("Interaction " & SetChk.Sel_Inter)
            End With
            vSettingProj.Write(CrLfText(SettingProj.ToString()))
        End Using
        SettingProj.Clear()

        Call Main_Form.Arrangement_List()
    End Sub

    ''' <summary>
    ''' Fills List_ModelCreated from the subfolders of FolderAdd, so the next Save_Model picks the
    ''' following number.
    ''' </summary>
    Private Sub Model_Construction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Header_FileList(List_ModelCreated)
        Dim numpon As Integer = 0

        If My.Computer.FileSystem.DirectoryExists(FolderAdd) Then
            Dim di As New IO.DirectoryInfo(FolderAdd)
            Dim aryFi As IO.DirectoryInfo() = di.GetDirectories()
            Dim fi As IO.DirectoryInfo
            For Each fi In aryFi
                ' Any subfolder whose name contains "Model_" is counted. Rows are numbered 1, 2,
                ' 3… in enumeration order, not from the number in the folder name.
                If fi.Name.Contains("Model_") = True Then
                    numpon = numpon + 1
                    objLI = List_ModelCreated.Items.Add(CStr(numpon))
                    objLI.SubItems.Add("PreDefined Model")
                End If
            Next
        Else
            ' A missing project folder is created here, so later saves have a folder to write
            ' their model folders into.
            My.Computer.FileSystem.CreateDirectory(FolderAdd)
        End If

    End Sub
#End Region

End Class

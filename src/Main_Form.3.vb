' Lays out the left panel of the bottom split container and shows per-model hydrostatic data read
' from each model's Hydrostatic text file under FolderAdd. Arrangement_List builds the arrangement
' list and the model combo box from the model count in SetChk.Status(1). Choosing a combo entry
' shows that model's particulars, and the modify button loads the same file into
' UpdateHydrostatic. Each file is split into lines on carriage return and each line into
' whitespace tokens, and a line's value is its second meaningful token. Deleting a model renumbers
' the remaining folders, rewrites ProjStat and rebuilds the list.
Imports System.IO


Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    '------------------------- General Process -------------------------------------
    '-Set up project

    '------------------------- Picture Box Control ---------------------------------
    Private Sub PictuControl()
        ' Gap is the vertical spacing between stacked controls; Space is the left inset from the
        ' panel edge.
        Const Gap As Integer = 5
        Const Space As Integer = 2
        Dim X, Y As Integer
        ' X is the panel width. The controls are stacked top to bottom, and each Y comes from the
        ' bottom of the control above, so moving or resizing one control shifts every control
        ' below it.
        X = SplitCont_Btm.Panel1.Width
        Y = LOGO.Location.Y + LOGO.Height + Gap
        Label7.Location = New Point(SplitCont_Btm.Panel1.Location.X + Space, Y)
        Y = Label7.Location.Y + Label7.Height + Gap
        ProjectFolder.Location = New Point(SplitCont_Btm.Panel1.Location.X + Space, Y)
        Btn_SelProjFolder.Location = New Point(ProjectFolder.Location.X + ProjectFolder.Width + 10, Y)
        Y = ProjectFolder.Location.Y + ProjectFolder.Height + Gap
        GroupBox_Input.Location = New Point(SplitCont_Btm.Panel1.Location.X + Space, Y)
        Y = GroupBox_Input.Location.Y + GroupBox_Input.Height + Gap
        GroupBox_ExeControl.Location = New Point(SplitCont_Btm.Panel1.Location.X + Space, Y)
        ' Below a panel width of 555 the picture shrinks to fit with 5 px on each side and keeps a
        ' 1024:635 aspect; e.g. X = 410 gives width 400 and height CInt(400 / 1024 * 635) = 248.
        ' Wider panels use a fixed 540 by 335, which is the same ratio (540 * 635 / 1024 ≈ 335).
        If X - 5 < 550 Then
            PicFLNG.Width = X - 10
            PicFLNG.Height = CInt((X - 10) / 1024 * 635)
            Y = GroupBox_ExeControl.Location.Y + GroupBox_ExeControl.Height
            PicFLNG.Location = New Point(PicFLNG.Location.X, Y + 5)
        Else
            PicFLNG.Width = 540
            PicFLNG.Height = 335
            Y = GroupBox_ExeControl.Location.Y + GroupBox_ExeControl.Height
            PicFLNG.Location = New Point(PicFLNG.Location.X, Y + 5)
        End If
    End Sub

    '********************* List Model *********************
    Private Function TextNumber(ByVal General As Object, ByVal Post As Object)
        ' Returns, as a Double, the token at zero-based position Post among the tokens of General
        ' whose first character is a letter, digit or punctuation. Other tokens, such as the empty
        ' ones Split leaves between repeated spaces, are not counted. For tokens {"", "Length",
        ' "120.5"} and Post 1 the result is 120.5. A leading minus sign counts as punctuation, so
        ' negative values are found. If there are too few such tokens, X stays 0.
        Dim X As Double
        Const initiate As Integer = 0
        Dim Count, Spall As Integer

        For Spall = initiate To General.Length - 1
            If Char.IsLetterOrDigit(General(Spall)) Or Char.IsPunctuation(General(Spall)) Then
                If Count = Post Then
                    ' The token is converted to Double here, so a non-numeric token at the
                    ' requested position throws.
                    X = General(Spall)
                    Exit For
                Else
                    Count += 1
                End If
            End If
        Next

        Return X
    End Function

    ''' <summary>
    ''' Selecting a model refreshes the particulars list for that model.
    ''' </summary>
    Private Sub ComboB_Model_Sel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboB_Model_Sel.SelectedIndexChanged
        DisplayModel_Hydrostatic()
    End Sub

    Public Sub DisplayModel_Hydrostatic()
        Dim objReader As StreamReader
        Dim LineofText As String
        Dim FileDir As String
        Dim model As Integer
        Dim PartString() As String
        Dim NumberofEle = 0
        Dim Osp = 0
        Dim wordArray() As String
        Dim jmp As Integer
        Dim Len As Double

        If ComboB_Model_Sel.SelectedItem = Nothing Then
        Else

            ' Combo entries are built as "Model N" in Arrangement_List, so removing the first six
            ' characters leaves N.
            model = ComboB_Model_Sel.SelectedItem.ToString.Remove(0, 6)
            List_ModelInfor.Items.Clear()
            FileDir = FolderAdd & "\Model_" & model & "\Hydrostatic"
            objReader = New StreamReader(FileDir)
            LineofText = objReader.ReadToEnd
            objReader.Close()
            ' Splitting on carriage return alone leaves a line feed at the start of each later
            ' line. Whitespace Split turns that line feed into an empty leading token, which the
            ' letter/digit check skips.
            PartString = LineofText.Split(Chr(13))
            wordArray = PartString(NumberofEle).Split
            Dim Count As Integer = 0

numberLoop:
            wordArray = PartString(Count).Split

            For jmp = 0 To wordArray.Length - 1
                If Char.IsLetterOrDigit(wordArray(jmp)) Or Char.IsPunctuation(wordArray(jmp)) Then
                    If Osp = 0 Then
                        objLI = List_ModelInfor.Items.Add(wordArray(jmp))
                    ElseIf Osp = 1 Then
                        If Count = 0 Then
                            objLI.SubItems.Add(wordArray(jmp))
                            Len = CType(wordArray(jmp), Double)
                        ElseIf Count >= 4 And Count <= 9 Then
                            objLI.SubItems.Add(CType(wordArray(jmp), Double) * Len)
                        Else
                            objLI.SubItems.Add(wordArray(jmp))
                        End If
                        Exit For
                    End If
                    Osp += 1
                End If
            Next
            ' Osp counts accepted tokens within one line and must restart at 0 for the next line.
            Osp = 0
            Count += 1
            If Count <= 14 Then GoTo numberLoop

        End If

    End Sub


    '******************** Display Item *****************
    Private Sub Header_ModelData(ByVal View0)
        Dim Start As Integer
        Const Finish As Integer = 1

        ' Headers, TagName, TagPosition and TagWidth are form-level arrays shared by both header
        ' routines. ReDim resizes them to Finish + 1 entries and drops their old contents.
        ReDim Headers(Finish), TagName(Finish), TagPosition(Finish), TagWidth(Finish)

        Headers(0) = "Hydrostatic Particular"
        TagWidth(0) = 150
        TagPosition(0) = HorizontalAlignment.Left
        TagName(0) = "string"

        Headers(1) = "Data"
        TagWidth(1) = 200
        TagPosition(1) = HorizontalAlignment.Left
        TagName(1) = "string"

        ' View0 is late-bound, so the passed control must expose View and Columns as a ListView
        ' does. Columns are appended, so calling this twice on the same view duplicates them.
        With View0
            .View = View.Details
            For Start = 0 To Finish
                .Columns.Add(Headers(Start), TagWidth(Start), TagPosition(Start))
                .Columns(Start).Tag = TagName(Start)
            Next
        End With

    End Sub

    Private Sub Header_ArrangementData(ByVal View0)
        Dim Start As Integer
        Const Finish As Integer = 3

        ReDim Headers(Finish), TagName(Finish), TagPosition(Finish), TagWidth(Finish)

        Headers(0) = "Model"
        TagWidth(0) = 80
        TagPosition(0) = HorizontalAlignment.Left
        TagName(0) = "string"

        Headers(1) = "Surge Position"
        TagWidth(1) = 100
        TagPosition(1) = HorizontalAlignment.Left
        TagName(1) = "string"

        Headers(2) = "Sway Position"
        TagWidth(2) = 100
        TagPosition(2) = HorizontalAlignment.Left
        TagName(2) = "string"

        Headers(3) = "Heading Angle"
        TagWidth(3) = 100
        TagPosition(3) = HorizontalAlignment.Left
        TagName(3) = "string"

        With View0
            .View = View.Details
            For Start = 0 To Finish
                .Columns.Add(Headers(Start), TagWidth(Start), TagPosition(Start))
                .Columns(Start).Tag = TagName(Start)
            Next
        End With

    End Sub

    '**************** Display List Arrangement *****************
    Public Sub Arrangement_List()
        Const initiate As Integer = 1
        Dim objReader As StreamReader
        Dim LineofText As String
        Dim FileDir As String
        Dim model As Integer
        Dim PartString() As String
        Dim Count = 0
        Dim Osp = 0
        Dim wordArray() As String
        Dim space, index, jmp As Integer

        ' Both lists are cleared first so that after a rebuild the combo holds exactly one entry
        ' per model.
        ComboB_Model_Sel.Items.Clear()
        List_ArranInfor.Items.Clear()

        ' SetChk.Status(1) is the model count. Models are numbered from 1 to that count, and each
        ' one must have a Model_N\Hydrostatic file.
        model = SetChk.Status(1)
        If model <= 0 Then
        Else

            For space = initiate To model

                FileDir = FolderAdd & "\Model_" & space & "\Hydrostatic"

                objLI = List_ArranInfor.Items.Add(space)
                objReader = New StreamReader(FileDir)
                LineofText = objReader.ReadToEnd
                objReader.Close()
                PartString = LineofText.Split(Chr(13))
                Count = 0
                Osp = 0
                wordArray = PartString(Count).Split
                index = 15

numberLoop:
                wordArray = PartString(index).Split

                For jmp = 0 To wordArray.Length - 1
                    If Char.IsLetterOrDigit(wordArray(jmp)) Or Char.IsPunctuation(wordArray(jmp)) Then
                        If Osp = 1 Then
                            objLI.SubItems.Add(wordArray(jmp))
                            Exit For
                        End If
                        Osp = Osp + 1
                    End If
                Next
                Osp = 0
                index = index + 1
                If index <= 17 Then GoTo numberLoop
                ComboB_Model_Sel.Items.Add("Model " & space)

            Next
        End If
    End Sub

    '********************* Actual Exicute Bottom Right ***********************

    Private Sub Btn_ModifyModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ModifyModel.Click
        Dim objReader As StreamReader
        Dim LineofText As String
        Dim ModelSelect, FileDir As String
        Dim ModelSel As Integer
        Dim PartString() As String
        Dim Count = 0
        Dim Osp = 0
        Dim wordArray() As String
        Dim LenExisF As Double

        If ComboB_Model_Sel.SelectedItem = Nothing Then
        Else
            ModelSelect = ComboB_Model_Sel.SelectedItem.ToString
            ModelSel = ModelSelect.Remove(0, 6)
            FileDir = FolderAdd & "\Model_" & ModelSel & "\Hydrostatic"

            objReader = New StreamReader(FileDir)
            LineofText = objReader.ReadToEnd
            objReader.Close()
            PartString = LineofText.Split(Chr(13))

            wordArray = PartString(Count).Split
            wordArray = PartString(0).Split
            UpdateHydrostatic.EXP_Len.Text = TextNumber(wordArray, 1)
            LenExisF = UpdateHydrostatic.EXP_Len.Text
            wordArray = PartString(1).Split
            UpdateHydrostatic.EXP_BRD.Text = TextNumber(wordArray, 1)
            wordArray = PartString(2).Split
            UpdateHydrostatic.EXP_CB.Text = TextNumber(wordArray, 1)
            wordArray = PartString(3).Split
            UpdateHydrostatic.EXP_CW.Text = TextNumber(wordArray, 1)
            wordArray = PartString(4).Split
            UpdateHydrostatic.EXP_KXX.Text = TextNumber(wordArray, 1) * LenExisF
            wordArray = PartString(5).Split
            UpdateHydrostatic.EXP_KYY.Text = TextNumber(wordArray, 1) * LenExisF
            wordArray = PartString(6).Split
            UpdateHydrostatic.EXP_KZZ.Text = TextNumber(wordArray, 1) * LenExisF
            wordArray = PartString(7).Split
            UpdateHydrostatic.OG_SEMI.Text = TextNumber(wordArray, 1) * LenExisF
            wordArray = PartString(8).Split
            UpdateHydrostatic.EXP_GML.Text = TextNumber(wordArray, 1) * LenExisF
            wordArray = PartString(9).Split
            UpdateHydrostatic.EXP_GMT.Text = TextNumber(wordArray, 1) * LenExisF
            wordArray = PartString(10).Split
            UpdateHydrostatic.Exp_Vol.Text = TextNumber(wordArray, 1)
            wordArray = PartString(11).Split
            UpdateHydrostatic.EXP_WAREA.Text = TextNumber(wordArray, 1)
            wordArray = PartString(15).Split
            UpdateHydrostatic.Post_Surge.Text = TextNumber(wordArray, 1)
            wordArray = PartString(16).Split
            UpdateHydrostatic.Post_Sway.Text = TextNumber(wordArray, 1)
            wordArray = PartString(17).Split
            UpdateHydrostatic.HeadAngle.Text = TextNumber(wordArray, 1)
            MType.MName = PartString(18).Trim()
            UpdateHydrostatic.Show()
        End If
    End Sub

    '--------------------------------------------------------------------------------------------
    Private Sub Btn_DelModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_DelModel.Click
        Dim ModelSelect, FileDir, FileDirM As String
        Dim ModelSel As Integer

        If ComboB_Model_Sel.SelectedItem = Nothing Then
        Else

            ModelSelect = ComboB_Model_Sel.SelectedItem.ToString
            ModelSel = ModelSelect.Remove(0, 6)
            FileDir = FolderAdd & "\Model_" & ModelSel

            If My.Computer.FileSystem.DirectoryExists(FileDir) Then
                My.Computer.FileSystem.DeleteDirectory(FileDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

            Dim Start As Integer
            Const Init As Integer = 1
            Dim Finish As Integer = SetChk.Status(1)

            ' Folders above the deleted one move down by one so numbering stays contiguous from 1;
            ' e.g. with four models and model 2 deleted, Model_3 becomes Model_2 and then Model_4
            ' becomes Model_3. Ascending order matters because each new name is free only after
            ' the lower folder has moved. RenameDirectory takes just the new folder name.
            For Start = Init To Finish
                If Start > ModelSel Then
                    My.Computer.FileSystem.RenameDirectory((FolderAdd & "\Model_" & Start), ("Model_" & Start - 1))
                End If
            Next
            ' Finish was read before this decrement, so the loop reached the old highest folder.
            SetChk.Status(1) = SetChk.Status(1) - 1

            FileDirM = FolderAdd & "\General\ProjStat"
            If My.Computer.FileSystem.FileExists(FileDirM) Then
                My.Computer.FileSystem.DeleteFile(FileDirM)
            End If

            Dim objReader As System.Text.StringBuilder
            '---------------------------------------------------------
            '--Write Label and Data--
            objReader = New System.Text.StringBuilder
            Using writer As New StreamWriter(FileDirM)
                ' ProjStat holds five lines, each a title and its status separated by one space.
                ' It is rewritten so the new model count is kept.
                objReader.AppendLine(SetChk.Title(1) & " " & SetChk.Status(1))
                objReader.AppendLine(SetChk.Title(2) & " " & SetChk.Status(2))
                objReader.AppendLine(SetChk.Title(3) & " " & SetChk.Status(3))
                objReader.AppendLine(SetChk.Title(4) & " " & SetChk.Status(4))
                objReader.AppendLine("Interaction " & SetChk.Sel_Inter)
                writer.Write(CrLfText(objReader.ToString()))
            End Using
            objReader.Clear()
            ' The selection and particulars are cleared and the list is rebuilt from the new
            ' count, so the combo entries again match the renumbered folders.
            ComboB_Model_Sel.Text = Nothing
            List_ModelInfor.Items.Clear()
            Arrangement_List()
        End If
    End Sub


End Class

' Edits the project's lists of wavelengths and wave directions in two ListViews and stores them in
' a WaveData text file under the project's General folder. On load the column headers are built,
' and when SetChk.Status(2) is 1, Previous_Data reads WaveData back into both lists, using
' TextNumber to pick whitespace-separated tokens by position. The add buttons gather the current
' list values plus either one new value or evenly spaced values into a 1-based Double array. That
' array is sorted with BubbleSort and has its duplicates dropped by CheckRepeated before the list
' is refilled with fresh numbering. Closing the form by any route, including the save button,
' rewrites WaveData and ProjStat, sets SetChk.Status(2) from whether both lists are non-empty, and
' then calls Main_Form.Previous_WaveData.
Imports System.IO
Public Class EnvironmentData
    ''' <summary>
    ''' Holds the item most recently added to either list, so that its value column can be appended
    ''' right after the numbered row is created.
    ''' </summary>
    Dim objLI As ListViewItem
    ''' <summary>
    ''' These four arrays are shared by both header builders, and each call re-dimensions and
    ''' overwrites them, so after load they hold the angle list's settings.
    ''' </summary>
    Public Headers() As String
    Public TagName() As String
    Public TagWidth() As Integer
    Public TagPosition() As HorizontalAlignment

    Private Sub EnvironmentData_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Columns must exist before Previous_Data adds rows with a sub item, which is why the
        ' headers are built first.
        Call Header_LengthList(Me.List_WaveLength)
        Call Header_AngleList(Me.List_WaveAngle)
        Call Previous_Data()
    End Sub

    'My, Get the data back to its FORM
    Private Function TextNumber(ByVal General, ByVal Post)
        ' Stays 0 if fewer than Post + 1 qualifying tokens exist, so a short line yields 0 rather
        ' than an error.
        Dim TxtNum As Double
        Dim k As Integer = 0

        ' General is an array of tokens from String.Split with no arguments, so runs of whitespace
        ' or a leading line feed produce empty tokens.
        For i As Integer = 0 To General.Length - 1

            ' Each token is converted to a Char, which is its first character. Empty tokens become
            ' character 0, fail both tests, and are not counted, so Post indexes only the real
            ' words (zero-based).
            If Char.IsLetterOrDigit(General(i)) Or Char.IsPunctuation(General(i)) Then

                If (k = Post) Then 'Check Word Sequent
                    ' The chosen token must be numeric, since assigning it to a Double converts
                    ' the text. For the header "WaveLength_Line 1 WaveDirection_Line 7", Post 1
                    ' gives 1 and Post 3 gives 7.
                    TxtNum = General(i)
                    Exit For
                Else
                    k = k + 1 'Not start counting
                End If

            End If

        Next
        Return (TxtNum)

    End Function

    'My, Get data back via LIST
    Private Sub Previous_Data()


        ' Only reloads when the project status says wave data was saved with both lists non-empty,
        ' and then only if the file exists.
        If SetChk.Status(2) = 1 Then

            Dim WLgtNolelength As Integer
            Dim WAngleNoLine As Integer

            Dim st As String ' For Line String
            Dim ret As String

            Dim ProjFolder As String
            Dim StatFile As String

            Dim bNum As Integer = 0 'Building Counter from total string

            ProjFolder = Main_Form.ProjectFolder.Text
            StatFile = ProjFolder & "\" & "General" & "\" & "WaveData"

            If My.Computer.FileSystem.FileExists(StatFile) Then
                Dim objReader As New StreamReader(StatFile)

                ret = objReader.ReadToEnd
                objReader.Close()

                ' Lines are split on carriage return alone, so every line after the first keeps a
                ' leading line feed; the whitespace split and TextNumber skip it.
                Dim myStringArr As String() = ret.Split(Chr(13))
                Dim arr_Num As Integer = 0
                Dim sp As String() = myStringArr(arr_Num).Split()

                'Junction Line
                Dim JctLine As Integer
                ' The first line's tokens give the line index of the wavelength count (token 1)
                ' and of the direction count (token 3).
                sp = myStringArr(0).Split
                'Wave Length
                WLgtNolelength = TextNumber(sp, 1)

                JctLine = TextNumber(sp, 3)

                'Putting Data
                'Wave Length
                sp = myStringArr(WLgtNolelength).Split
                Dim LengNum As Integer = TextNumber(sp, 1)


                sp = myStringArr(JctLine).Split
                Dim HTL_NoNo As Integer
                ' The direction count line reads "Total_Direction(deg): M", and token 1 gives M.
                HTL_NoNo = TextNumber(sp, 1)

                'Wave Length
                Dim nStrpos As Integer = 0
                Dim nEndPos As Integer

                Dim ldx As Integer

                nStrpos = WLgtNolelength + 1
                nEndPos = WLgtNolelength + LengNum
                ldx = 0

                For d As Integer = nStrpos To nEndPos
                    'Next for only the List
                    sp = myStringArr(d).Split
                    Dim iCounter As Integer = 0

                    For j As Integer = 0 To sp.Length - 1

                        If Char.IsLetterOrDigit(sp(j)) Or Char.IsPunctuation(sp(j)) Then

                            ' Each row is "index value"; the second real token is the value, and
                            ' the stored index is discarded in favour of the running counter ldx.
                            If (iCounter = 1) Then

                                ldx = ldx + 1
                                objLI = Me.List_WaveLength.Items.Add(ldx)
                                objLI.SubItems.Add(sp(j))
                                Exit For

                            Else
                                iCounter = iCounter + 1 'Not start counting
                            End If

                        End If

                    Next

                Next

                'Wave Angle
                ldx = 0

                nStrpos = JctLine + 1
                ' Direction rows run from the line after the direction count through M lines,
                ' ending just before End_Direction.
                nEndPos = JctLine + HTL_NoNo

                For d As Integer = nStrpos To nEndPos
                    'Next for only the List
                    sp = myStringArr(d).Split
                    Dim iCounter As Integer = 0

                    For j As Integer = 0 To sp.Length - 1

                        If Char.IsLetterOrDigit(sp(j)) Or Char.IsPunctuation(sp(j)) Then

                            If (iCounter = 1) Then
                                ldx = ldx + 1
                                objLI = Me.List_WaveAngle.Items.Add(ldx)
                                objLI.SubItems.Add(sp(j))
                                Exit For

                            Else
                                iCounter = iCounter + 1 'Not start counting
                            End If

                        End If

                    Next

                Next

            End If

        End If



    End Sub
    'Wave Length Table Header
    Private Sub Header_LengthList(ByVal View0)
        Dim ctr As Integer
        Dim HeaderCounter As Integer = 1
        ' Index 0 and 1 give the two columns, so the arrays hold HeaderCounter + 1 = 2 entries.
        ReDim Headers(HeaderCounter)
        ReDim TagName(HeaderCounter)
        ReDim TagPosition(HeaderCounter)
        ReDim TagWidth(HeaderCounter)

        Headers(0) = "No"
        TagWidth(0) = 50
        TagPosition(0) = HorizontalAlignment.Left
        TagName(0) = "string"

        Headers(1) = "Wavelength"
        TagWidth(1) = 200
        TagPosition(1) = HorizontalAlignment.Left
        TagName(1) = "string"

        ' View0 is late bound, so any ListView passed in gets details view plus a number column
        ' and a value column, each tagged "string".
        With View0
            .View = View.Details

            For ctr = 0 To HeaderCounter
                .Columns.Add(Headers(ctr), TagWidth(ctr), TagPosition(ctr))
                With .Columns(ctr)
                    .Tag = TagName(ctr)
                End With
            Next
        End With
    End Sub

    'Wave Length Direction
    Private Sub Header_AngleList(ByVal View0)
        Dim ctr As Integer
        Dim HeaderCounter As Integer = 1
        ' The same public arrays just filled for the wavelength list are overwritten here.
        ReDim Headers(HeaderCounter)
        ReDim TagName(HeaderCounter)
        ReDim TagPosition(HeaderCounter)
        ReDim TagWidth(HeaderCounter)

        Headers(0) = "No"
        TagWidth(0) = 50
        TagPosition(0) = HorizontalAlignment.Left
        TagName(0) = "string"

        Headers(1) = "Wave Angle"
        TagWidth(1) = 200
        TagPosition(1) = HorizontalAlignment.Left
        TagName(1) = "string"

        With View0
            .View = View.Details

            For ctr = 0 To HeaderCounter
                .Columns.Add(Headers(ctr), TagWidth(ctr), TagPosition(ctr))
                With .Columns(ctr)
                    .Tag = TagName(ctr)
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sorts elements 1 through Lgt in ascending order in place; element 0 is never touched.
    ''' Example with Lgt 3 and values 5,2,3: the first pass swaps to 2,5,3 and then 2,3,5, and the
    ''' second pass makes no swap.
    ''' </summary>
    Public Sub BubbleSort(ByVal Lgt, ByRef SortArry)

        Dim l, i As Integer
        l = Lgt
        ' After each outer pass the largest remaining value has bubbled up to position j + 1, so
        ' the inner range shrinks by one.
        For j As Integer = l - 1 To 1 Step -1
            For i = 1 To j
                If SortArry(i) > SortArry(i + 1) Then
                    Call Swap(SortArry(i), SortArry(i + 1))
                End If

            Next
        Next

    End Sub

    Private Sub Swap(ByRef xArg1, ByRef xArg2)
        ' The swap goes through a Double temporary, which fits the Double arrays the callers pass.
        Dim xTemp As Double
        xTemp = xArg2
        xArg2 = xArg1
        xArg1 = xTemp
    End Sub

    ''' <summary>
    ''' Removes adjacent equal values from elements 1 through Lgt by shifting later values left, and
    ''' returns the reduced count through Lgt. Input must already be sorted so that duplicates sit
    ''' next to each other.
    ''' </summary>
    Private Sub CheckRepeated(ByRef Lgt, ByRef SortArry)
        Dim k, i As Integer
        k = Lgt
' After each removal the scan restarts from the beginning. Example with k 4 and values 1,2,2,3:
' the duplicate at 2 is found, the 3 shifts down, k becomes 3, and a rescan of 1,2,3 finds
' nothing.
Repeating:
        For i = 1 To k - 1
            If SortArry(i) = SortArry(i + 1) Then
                ' When the duplicate is the last element, nothing needs shifting and only k drops.
                ' Slots past k keep stale values, but callers read only up to the returned count.
                If (i + 1 < k) Then
                    For j As Integer = i + 1 To k - 1
                        SortArry(j) = SortArry(j + 1)
                    Next
                End If
                k = k - 1
                GoTo Repeating
            End If
        Next
        Lgt = k

    End Sub

    Private Sub Btn_AddLength_Click(sender As System.Object, e As System.EventArgs) Handles Btn_AddLength.Click
        Dim FullLen As Integer
        ' The current list length is taken before anything is added, so existing rows fill
        ' MyArry(1) through MyArry(FixLen).
        Dim FixLen As Integer = List_WaveLength.Items.Count
        Dim outp As Integer
        Dim MyArry() As Double

        If Sel_WaveLgt_Single.Checked Then

            FullLen = FixLen + 1
            ReDim MyArry(FullLen)
            For i As Integer = 1 To FixLen
                ' Values come back from the list as text and convert implicitly to Double, so the
                ' list must hold only numbers.
                MyArry(i) = List_WaveLength.Items.Item(i - 1).SubItems(1).Text
            Next

            MyArry(FullLen) = Text_WaveLgt.Text
            Call Me.BubbleSort((FixLen + 1), MyArry)
            ' FullLen is passed by reference and comes back as the count without duplicates, which
            ' bounds the refill loop.
            Call Me.CheckRepeated(FullLen, MyArry)
            ' The list is rebuilt from scratch, so row numbers always run 1 to FullLen in sorted
            ' value order.
            List_WaveLength.Items.Clear()

            For ldx As Integer = 1 To FullLen
                objLI = Me.List_WaveLength.Items.Add(ldx)
                objLI.SubItems.Add(MyArry(ldx))
            Next
        Else

            Dim LfstNumber As Double = Text_WaveLgt.Text
            Dim LrstNumber As Double = Text_WaveLgt_Longest.Text
            Dim NumSpace As Integer = Text_WaveLgt_Cut.Text

            ' A range needs at least two points, so a count of 0 or 1 is raised to 2.
            If (NumSpace <= 1) Then
                NumSpace = 2
            End If

            Dim Gth As Double

            ' Reversed bounds are swapped so the values are generated upward from the smaller one.
            If (LrstNumber < LfstNumber) Then

                Gth = LfstNumber
                LfstNumber = LrstNumber
                LrstNumber = Gth

            End If

            ' Equal bounds collapse to a single point, which avoids generating copies of the same
            ' value.
            If (LfstNumber = LrstNumber) Then
                NumSpace = 1
            End If

            If (NumSpace > 1) Then
                ' The step splits the range into NumSpace - 1 gaps. For example, 100 to 200 with 5
                ' points gives a step of 25 and the values 100, 125, 150, 175 and 200.
                Gth = (Math.Abs(LrstNumber - LfstNumber)) / (NumSpace - 1)
            Else
                Gth = 0
            End If

            FullLen = FixLen + NumSpace

            ReDim MyArry(FullLen)

            For i As Integer = 1 To FixLen
                MyArry(i) = List_WaveLength.Items.Item(i - 1).SubItems(1).Text
            Next

            For i As Integer = 1 To NumSpace
                ' New points go after the existing values, starting at index FixLen + 1, with the
                ' first point at the lower bound.
                MyArry(i + FixLen) = LfstNumber + (Gth * (i - 1))
            Next

            Call Me.BubbleSort((FullLen), MyArry)
            Call Me.CheckRepeated(FullLen, MyArry)
            List_WaveLength.Items.Clear()

            For ldx As Integer = 1 To FullLen
                objLI = Me.List_WaveLength.Items.Add(ldx)
                objLI.SubItems.Add(MyArry(ldx))

            Next
        End If
    End Sub

    Private Sub Sel_WaveLgt_Single_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Sel_WaveLgt_Single.CheckedChanged
        ' Single mode hides the upper bound and point count inputs, because only Text_WaveLgt is
        ' read in that mode.
        If Sel_WaveLgt_Single.Checked Then
            Label3.Text = "Wave Length"
            Label12.Visible = False
            Label13.Visible = False
            Text_WaveLgt_Longest.Visible = False
            Text_WaveLgt_Cut.Visible = False
        Else
            Label3.Text = "Shortest Wave Length"
            Label12.Visible = True
            Label13.Visible = True
            Text_WaveLgt_Longest.Visible = True
            Text_WaveLgt_Cut.Visible = True
        End If

    End Sub

    Private Sub Btn_Del_Length_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Del_Length.Click

        Dim MyArry() As Double
        Dim FocusItm As Integer
        Dim ctr As Integer = 1
        Dim leng As Integer = List_WaveLength.Items.Count

        ' Nothing is deleted when no row has focus.
        If List_WaveLength.FocusedItem Is Nothing Then

        Else
            FocusItm = List_WaveLength.FocusedItem.Index
            ' This copy is 0-based, unlike the add handlers, and the loop fills only indexes 0 to
            ' Count - 1.
            ReDim MyArry(List_WaveLength.Items.Count)
            For i As Integer = 0 To List_WaveLength.Items.Count - 1
                MyArry(i) = List_WaveLength.Items.Item(i).SubItems(1).Text
            Next
            List_WaveLength.Items.Clear()

            For i As Integer = 0 To leng - 1
                ' Every row except the focused one is re-added, numbered consecutively from 1.
                If i <> FocusItm Then
                    objLI = List_WaveLength.Items.Add(ctr)
                    objLI.SubItems.Add(MyArry(i))
                    ctr = ctr + 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the wavelength add handler step for step, but for the angle list and its text boxes.
    ''' </summary>
    Private Sub Btn_AddAngle_Click(sender As System.Object, e As System.EventArgs) Handles Btn_AddAngle.Click
        Dim FullLen As Integer
        Dim FixLen As Integer = List_WaveAngle.Items.Count
        Dim outp As Integer
        Dim MyArry() As Double

        If Sel_WaveAngle_Single.Checked Then

            FullLen = FixLen + 1
            ReDim MyArry(FullLen)
            For i As Integer = 1 To FixLen
                MyArry(i) = List_WaveAngle.Items.Item(i - 1).SubItems(1).Text
            Next

            MyArry(FullLen) = Text_WaveAngle.Text
            Call Me.BubbleSort((FixLen + 1), MyArry)
            Call Me.CheckRepeated(FullLen, MyArry)
            List_WaveAngle.Items.Clear()

            For ldx As Integer = 1 To FullLen
                objLI = Me.List_WaveAngle.Items.Add(ldx)
                objLI.SubItems.Add(MyArry(ldx))
            Next
        Else

            Dim LfstNumber As Double = Text_WaveAngle.Text
            Dim LrstNumber As Double = Text_WaveAngle_Longest.Text
            Dim NumSpace As Integer = Text_WaveAngle_Cut.Text

            ' A count of 0 or 1 is raised to 2, reversed bounds are swapped, and equal bounds
            ' become one point, as with wavelengths.
            If (NumSpace <= 1) Then
                NumSpace = 2
            End If

            Dim Gth As Double

            If (LrstNumber < LfstNumber) Then

                Gth = LfstNumber
                LfstNumber = LrstNumber
                LrstNumber = Gth

            End If

            If (LfstNumber = LrstNumber) Then
                NumSpace = 1
            End If

            If (NumSpace > 1) Then
                Gth = (Math.Abs(LrstNumber - LfstNumber)) / (NumSpace - 1)
            Else
                Gth = 0
            End If

            FullLen = FixLen + NumSpace

            ReDim MyArry(FullLen)

            For i As Integer = 1 To FixLen
                MyArry(i) = List_WaveAngle.Items.Item(i - 1).SubItems(1).Text
            Next

            For i As Integer = 1 To NumSpace
                MyArry(i + FixLen) = LfstNumber + (Gth * (i - 1))
            Next

            Call Me.BubbleSort((FullLen), MyArry)
            Call Me.CheckRepeated(FullLen, MyArry)
            List_WaveAngle.Items.Clear()

            For ldx As Integer = 1 To FullLen
                objLI = Me.List_WaveAngle.Items.Add(ldx)
                objLI.SubItems.Add(MyArry(ldx))

            Next
        End If
    End Sub

    Private Sub Sel_WaveAngle_Single_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Sel_WaveAngle_Single.CheckedChanged
        ' Single mode hides the upper bound and point count inputs for angles.
        If Sel_WaveAngle_Single.Checked Then
            Label2.Text = "Wave Angle"
            Label4.Visible = False
            Label1.Visible = False
            Text_WaveAngle_Longest.Visible = False
            Text_WaveAngle_Cut.Visible = False
        Else
            Label2.Text = "Shortest Wave Angle"
            Label4.Visible = True
            Label1.Visible = True
            Text_WaveAngle_Longest.Visible = True
            Text_WaveAngle_Cut.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the wavelength delete handler for the angle list.
    ''' </summary>
    Private Sub Btn_Del_Angle_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Del_Angle.Click

        Dim MyArry() As Double
        Dim FocusItm As Integer
        Dim ctr As Integer = 1
        Dim leng As Integer = List_WaveAngle.Items.Count

        If List_WaveAngle.FocusedItem Is Nothing Then

        Else
            FocusItm = List_WaveAngle.FocusedItem.Index
            ReDim MyArry(List_WaveAngle.Items.Count)
            For i As Integer = 0 To List_WaveAngle.Items.Count - 1
                MyArry(i) = List_WaveAngle.Items.Item(i).SubItems(1).Text
            Next
            List_WaveAngle.Items.Clear()

            For i As Integer = 0 To leng - 1
                If i <> FocusItm Then
                    objLI = List_WaveAngle.Items.Add(ctr)
                    objLI.SubItems.Add(MyArry(i))
                    ctr = ctr + 1
                End If
            Next
        End If
    End Sub

    Private Sub Btn_Reset_WLgt_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Reset_WLgt.Click
        ' Clears only the display; the file is rewritten with the empty list when the form closes.
        List_WaveLength.Items.Clear()
    End Sub

    Private Sub Btn_Reset_Angle_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Reset_Angle.Click
        List_WaveAngle.Items.Clear()
    End Sub

    Private Sub Btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Save.Click
        ' Saving happens in the FormClosed handler, so closing the form any other way also saves.
        Me.Close()
    End Sub

    Private Sub EnvironmentData_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim StatFolder As String
        Dim StatFile As String

        Dim WLengthTtal As Integer
        Dim WAngleTotal As Integer
        Dim JctLine As Integer
        Dim WLgtNolelength As Integer

        StatFolder = Main_Form.ProjectFolder.Text
        StatFile = StatFolder & "\" & "General" & "\" & "WaveData"
        WLengthTtal = List_WaveLength.Items.Count
        WAngleTotal = List_WaveAngle.Items.Count

        Dim sb As New Text.StringBuilder ' Word Processing
        Using objWriter As New StreamWriter(StatFile)

            sb.AppendLine("WaveLength_Line " & 1 & " WaveDirection_Line " & 3 + WLengthTtal)
            sb.AppendLine("Total_WaveLgt(m): " & WLengthTtal)

            ' Wave Length
            For i As Integer = 1 To WLengthTtal
                ' Each row is written as "index value", which Previous_Data reads back by taking
                ' the second token.
                sb.AppendLine(i & " " & List_WaveLength.Items.Item(i - 1).SubItems(1).Text)
            Next
            sb.AppendLine("End_Wavelength")

            ' Wave Direction
            sb.AppendLine("Total_Direction(deg): " & WAngleTotal)

            For i As Integer = 1 To WAngleTotal
                sb.AppendLine(i & " " & List_WaveAngle.Items.Item(i - 1).SubItems(1).Text)
            Next
            sb.AppendLine("End_Direction")

            ' The text is passed through CrLfText before it is written.
            objWriter.Write(CrLfText(sb.ToString()))

        End Using

        sb.Clear()

        Dim StatFile02 As String
        StatFile02 = StatFolder & "\" & "General" & "\" & "ProjStat"

        ' ProjStat is deleted and then fully rewritten below with every status line.
        If My.Computer.FileSystem.FileExists(StatFile02) Then
            My.Computer.FileSystem.DeleteFile(StatFile02)
        End If

        'Fix Data for Wave Data
        'Setting status of Project
        If (List_WaveLength.Items.Count <> 0) And (List_WaveAngle.Items.Count <> 0) Then
            SetChk.Status(2) = 1
        Else
            SetChk.Status(2) = 0
        End If

        Using objWriter As New StreamWriter(StatFile02)

            ' Writes each of the four status titles with its value, followed by the interaction
            ' selection, one per line.
            sb.AppendLine(SetChk.Title(1) & " " & SetChk.Status(1))
            sb.AppendLine(SetChk.Title(2) & " " & SetChk.Status(2))
            sb.AppendLine(SetChk.Title(3) & " " & SetChk.Status(3))
            sb.AppendLine(SetChk.Title(4) & " " & SetChk.Status(4))
            sb.AppendLine("Interaction" & " " & SetChk.Sel_Inter)

            objWriter.Write(CrLfText(sb.ToString()))

        End Using
        sb.Clear()
        ' Called after both files are closed by their Using blocks, so whatever Main_Form reads
        ' sees the new contents.
        Main_Form.Previous_WaveData()
    End Sub
End Class

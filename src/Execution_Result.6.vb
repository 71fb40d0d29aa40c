' Loads three kinds of per-model result files from the folder FolderAdd\Model_<Bn> into the form's
' shared arrays, each indexed first by Bn. Each reader pulls the whole file into memory and cuts
' it at carriage returns. It copies the column headings from row 2 into the caller's TableTitle
' array, starting at index 1, and then walks fixed-size blocks of rows that begin at row 3, with
' three extra rows between consecutive blocks. Wlength(0) and WAng(0) must already hold their
' counts before any reader runs, because they decide which rows are read. Within each data row the
' first field is skipped and the rest are stored by position, so the file layout and the array
' indexing must change together.
Partial Public Class Execution_Result
    Inherits Form

#Region "Read Result"

    ''' <summary>
    ''' Fills AddMass and Damping for model Bn from its AddDamp file. There are CInt(Wlength(0))
    ''' blocks of 10 rows, and each row holds one matrix entry. The second and third fields of that
    ''' row go to AddMass(Bn, J, r, c) and Damping(Bn, J, r, c). Only the entries 11, 15, 51, 55,
    ''' 22, 24, 42, 44, 33 and 66 are written, in that fixed row order, and every other entry of
    ''' both arrays keeps its earlier value.
    ''' </summary>
    Private Sub Read_AddMDampResult(ByVal Bn, ByRef TableTitle)

        '<-----Added Mass and Damping Read----->

        Dim Filepath As String = FolderAdd & "\Model_" & Bn & "\AddDamp"

        Dim TS As String

        ' The path is opened as built; if the file does not exist the constructor throws, and
        ' neither array is changed.
        Dim SR As New IO.StreamReader(Filepath)

        TS = SR.ReadToEnd()

        SR.Close()

        Dim ArraySplit() As String

        Dim FF() As String

        Dim Cnt1 As Integer

        Dim Cnt2 As Integer

        ' Splitting on carriage return alone leaves any line feed at the start of the next piece.
        ' The whitespace Split below treats that line feed as a separator, so it only produces
        ' empty tokens.
        ArraySplit = TS.Split(Chr(13))

        Cnt1 = 0

        FF = ArraySplit(Cnt1).Split()

        Dim TP_Table As Integer
        Dim TP_Line As Integer
        Dim TP_Cnt As Integer

        ' Ten rows per block, one for each matrix entry read in the loop below; the last of them
        ' is reached at TP_Cnt + 9.
        TP_Table = 10

        ' Number of blocks; block J fills slice J of the second index of AddMass and Damping.
        TP_Line = CInt(Wlength(0))

        Cnt2 = 0

        '<----Add Mass and Damp Matrix Title---->

        FF = ArraySplit(2).Split()

        Cnt2 = 0

        ' Row 2 carries the headings; the first two accepted tokens go to TableTitle(1) and
        ' TableTitle(2), so the caller's array must reach index 2.
        For I = 0 To FF.Length - 1

            ' The String token is converted to Char, so only its first character is tested. Empty
            ' tokens from runs of spaces are skipped, while a number with a leading minus sign or
            ' decimal point still counts, because both characters are punctuation.
            If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                If Cnt2 = 0 Then

                    TableTitle(1) = FF(I)

                End If

                ' The Else belongs to the Cnt2 = 1 test, so Cnt2 steps from 0 to 1 after the first
                ' heading, and the loop exits right after storing the second.
                If Cnt2 = 1 Then

                    TableTitle(2) = FF(I)

                    Exit For

                Else

                    Cnt2 = Cnt2 + 1

                End If

            End If

        Next

        '<----Add Mass and Damp Matrix Title---->

        For J = 1 To TP_Line

            ' First row of block J; blocks are 10 rows plus 3 apart. J = 1 reads rows 3 to 12, J =
            ' 2 reads rows 16 to 25, and J = 3 starts at 29. The file must split into at least 13
            ' * TP_Line pieces, otherwise indexing ArraySplit throws.
            TP_Cnt = 3 + (TP_Table + 3) * (J - 1)

            '<----Add Mass and Damp Matrix Result---->

            '<----Add Mass 11 & Damping 11---->

            FF = ArraySplit(TP_Cnt).Split()

            ' Cnt2 is reset for every row because it is the field position within that row.
            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    ' Field 0 is skipped as the row label, field 1 goes to AddMass and field 2 to
                    ' Damping, and then the loop stops. CDbl throws on a non-numeric field; a row
                    ' with fewer fields leaves the missing entry unchanged.
                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 1, 1) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 1, 1) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 11 & Damping 11---->



            '<----Add Mass 15 & Damping 15---->

            FF = ArraySplit(TP_Cnt + 1).Split()

            ' The next rows repeat the same field pattern; only the row offset inside the block
            ' and the (row, column) pair of the target change.
            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 1, 5) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 1, 5) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 15 & Damping 15---->



            '<----Add Mass 51 & Damping 51---->

            FF = ArraySplit(TP_Cnt + 2).Split()

            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 5, 1) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 5, 1) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 51 & Damping 51---->


            '<----Add Mass 55 & Damping 55---->

            FF = ArraySplit(TP_Cnt + 3).Split()

            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 5, 5) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 5, 5) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 55 & Damping 55---->


            '<----Add Mass 22 & Damping 22---->

            FF = ArraySplit(TP_Cnt + 4).Split()

            ' Rows 4 to 7 of the block hold the 2/4 entries in the order 22, 24, 42, 44, so a
            ' reordered file would put values into the wrong cells without any error.
            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 2, 2) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 2, 2) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 22 & Damping 22---->


            '<----Add Mass 24 & Damping 24---->

            FF = ArraySplit(TP_Cnt + 5).Split()

            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 2, 4) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 2, 4) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 24 & Damping 24---->


            '<----Add Mass 42 & Damping 42---->

            FF = ArraySplit(TP_Cnt + 6).Split()

            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 4, 2) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 4, 2) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 42 & Damping 42---->


            '<----Add Mass 44 & Damping 44---->

            FF = ArraySplit(TP_Cnt + 7).Split()

            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 4, 4) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 4, 4) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 44 & Damping 44---->


            '<----Add Mass 33 & Damping 33---->

            FF = ArraySplit(TP_Cnt + 8).Split()

            ' Row 8 holds entry 33 and row 9, the last row of the block, entry 66.
            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 3, 3) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 3, 3) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 33 & Damping 33---->


            '<----Add Mass 66 & Damping 66---->

            FF = ArraySplit(TP_Cnt + 9).Split()

            Cnt2 = 0

            For I = 0 To FF.Length - 1

                If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                    If Cnt2 = 1 Then

                        AddMass(Bn, J, 6, 6) = CDbl(FF(I))

                    End If

                    If Cnt2 = 2 Then

                        Damping(Bn, J, 6, 6) = CDbl(FF(I))

                        Exit For

                    Else

                        Cnt2 = Cnt2 + 1

                    End If

                End If

            Next

            '<----Add Mass 66 & Damping 66---->

        Next

    End Sub

    ''' <summary>
    ''' Fills Drift_Fix and Drift_Free for model Bn from its DriftForce file. There are
    ''' CInt(WAng(0)) blocks of CInt(Wlength(0)) rows each. The row position within a block becomes
    ''' the second array index, and the block number J the third.
    ''' </summary>
    Private Sub Read_DriftResult(ByVal Bn, ByRef TableTitle)

        Dim Filepath As String = FolderAdd & "\Model_" & Bn & "\DriftForce"

        Dim TS As String

        Dim SR As New IO.StreamReader(Filepath)

        TS = SR.ReadToEnd()

        SR.Close()

        Dim ArraySplit() As String

        Dim FF() As String

        Dim Cnt1 As Integer

        Dim Cnt2 As Integer

        ArraySplit = TS.Split(Chr(13))

        Cnt1 = 0

        FF = ArraySplit(Cnt1).Split()

        Dim TP_Table As Integer
        Dim TP_Line As Integer
        Dim TP_Cnt As Integer

        ' Unlike the AddDamp reader, where Wlength(0) counts blocks, here it sets the number of
        ' rows in each block, and WAng(0) sets the number of blocks.
        TP_Table = CInt(Wlength(0))

        TP_Line = CInt(WAng(0))

        Cnt2 = 0

        '<----Drift Average Matrix Title---->

        FF = ArraySplit(2).Split()

        Cnt2 = 0

        ' Seven headings, taken from the first seven accepted tokens of row 2, go to TableTitle(1)
        ' to TableTitle(7); the caller's array must reach index 7.
        For I = 0 To FF.Length - 1

            If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                If Cnt2 = 0 Then

                    TableTitle(1) = FF(I)

                End If

                If Cnt2 = 1 Then

                    TableTitle(2) = FF(I)

                End If

                If Cnt2 = 2 Then

                    TableTitle(3) = FF(I)

                End If

                If Cnt2 = 3 Then

                    TableTitle(4) = FF(I)

                End If

                If Cnt2 = 4 Then

                    TableTitle(5) = FF(I)

                End If

                If Cnt2 = 5 Then

                    TableTitle(6) = FF(I)

                End If

                If Cnt2 = 6 Then

                    TableTitle(7) = FF(I)

                    Exit For

                Else

                    Cnt2 = Cnt2 + 1

                End If

            End If

        Next

        '<----Drift Average Matrix Title---->

        For J = 1 To TP_Line

            ' Example with Wlength(0) = 5: block 1 covers rows 3 to 7, and block 2 starts at 3 + 8
            ' * 1 = 11 and covers rows 11 to 15.
            TP_Cnt = 3 + (TP_Table + 3) * (J - 1)

            Cnt1 = 0

            For K = TP_Cnt To TP_Cnt + TP_Table - 1

                ' Cnt1 runs from 1 to TP_Table within each block, so rows are numbered from 1 in
                ' every block rather than by their position in the file.
                Cnt1 = Cnt1 + 1

                '<----Drift Matrix Result---->

                FF = ArraySplit(K).Split()

                Cnt2 = 0

                For I = 0 To FF.Length - 1

                    If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                        ' Field 0 is skipped, fields 1 to 3 go to components 1 to 3 of Drift_Fix,
                        ' and fields 4 to 6 go to components 1 to 3 of Drift_Free. For a row "0.5
                        ' 1.2 -3.0 0.4 2.2 -1.0 0.1", Drift_Fix gets 1.2, -3.0, 0.4 and Drift_Free
                        ' gets 2.2, -1.0, 0.1.
                        If Cnt2 = 1 Then

                            Drift_Fix(Bn, Cnt1, J, 1) = CDbl(FF(I))

                        End If

                        If Cnt2 = 2 Then

                            Drift_Fix(Bn, Cnt1, J, 2) = CDbl(FF(I))

                        End If

                        If Cnt2 = 3 Then

                            Drift_Fix(Bn, Cnt1, J, 3) = CDbl(FF(I))

                        End If

                        If Cnt2 = 4 Then

                            Drift_Free(Bn, Cnt1, J, 1) = CDbl(FF(I))

                        End If

                        If Cnt2 = 5 Then

                            Drift_Free(Bn, Cnt1, J, 2) = CDbl(FF(I))

                        End If

                        If Cnt2 = 6 Then

                            Drift_Free(Bn, Cnt1, J, 3) = CDbl(FF(I))

                            ' Anything after field 6 on the row is ignored.
                            Exit For

                        Else

                            Cnt2 = Cnt2 + 1

                        End If

                    End If

                Next

                '<----Drift Matrix Result---->

            Next

        Next

    End Sub

    ''' <summary>
    ''' Fills FORAMP and FORPHA for model Bn from its ForceResult file, using the same block layout
    ''' as the drift reader: CInt(WAng(0)) blocks of CInt(Wlength(0)) rows, indexed (Bn, row in
    ''' block, block, component).
    ''' </summary>
    Private Sub Read_ForceResult(ByVal Bn, ByRef TableTitle)

        Dim Filepath As String = FolderAdd & "\Model_" & Bn & "\ForceResult"

        Dim TS As String

        Dim SR As New IO.StreamReader(Filepath)

        TS = SR.ReadToEnd()

        SR.Close()

        Dim ArraySplit() As String

        Dim FF() As String

        Dim Cnt1 As Integer

        Dim Cnt2 As Integer

        ArraySplit = TS.Split(Chr(13))

        Cnt1 = 0

        FF = ArraySplit(Cnt1).Split()

        Dim TP_Table As Integer
        Dim TP_Line As Integer
        Dim TP_Cnt As Integer

        TP_Table = CInt(Wlength(0))

        TP_Line = CInt(WAng(0))

        Cnt2 = 0

        '<----Force and Moment Matrix Title---->

        FF = ArraySplit(2).Split()

        Cnt2 = 0

        ' Thirteen headings go to TableTitle(1) to TableTitle(13), so the caller's array must
        ' reach index 13; a shorter heading row leaves the remaining titles unchanged.
        For I = 0 To FF.Length - 1

            If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                If Cnt2 = 0 Then

                    TableTitle(1) = FF(I)

                End If

                If Cnt2 = 1 Then

                    TableTitle(2) = FF(I)

                End If

                If Cnt2 = 2 Then

                    TableTitle(3) = FF(I)

                End If

                If Cnt2 = 3 Then

                    TableTitle(4) = FF(I)

                End If

                If Cnt2 = 4 Then

                    TableTitle(5) = FF(I)

                End If

                If Cnt2 = 5 Then

                    TableTitle(6) = FF(I)

                End If

                If Cnt2 = 6 Then

                    TableTitle(7) = FF(I)

                End If

                If Cnt2 = 7 Then

                    TableTitle(8) = FF(I)

                End If

                If Cnt2 = 8 Then

                    TableTitle(9) = FF(I)

                End If

                If Cnt2 = 9 Then

                    TableTitle(10) = FF(I)

                End If

                If Cnt2 = 10 Then

                    TableTitle(11) = FF(I)

                End If

                If Cnt2 = 11 Then

                    TableTitle(12) = FF(I)

                End If

                If Cnt2 = 12 Then

                    TableTitle(13) = FF(I)

                    Exit For

                Else

                    Cnt2 = Cnt2 + 1

                End If

            End If

        Next

        '<----Force and Moment Matrix Title---->

        For J = 1 To TP_Line

            ' Same spacing as the drift reader; with Wlength(0) = 20, block 3 starts at 3 + 23 * 2
            ' = 49 and covers rows 49 to 68.
            TP_Cnt = 3 + (TP_Table + 3) * (J - 1)

            Cnt1 = 0

            For K = TP_Cnt To TP_Cnt + TP_Table - 1

                Cnt1 = Cnt1 + 1

                '<----Force and Moment Matrix Result---->

                FF = ArraySplit(K).Split()

                Cnt2 = 0

                For I = 0 To FF.Length - 1

                    If Char.IsLetterOrDigit(FF(I)) Or Char.IsPunctuation(FF(I)) Then

                        ' After the skipped field 0, fields come in pairs: odd field 2k - 1 goes
                        ' to FORAMP component k and even field 2k to FORPHA component k, for k = 1
                        ' to 6. For example, field 7 becomes FORAMP(Bn, Cnt1, J, 4) and field 8
                        ' becomes FORPHA(Bn, Cnt1, J, 4).
                        If Cnt2 = 1 Then

                            FORAMP(Bn, Cnt1, J, 1) = CDbl(FF(I))

                        End If

                        If Cnt2 = 2 Then

                            FORPHA(Bn, Cnt1, J, 1) = CDbl(FF(I))

                        End If

                        If Cnt2 = 3 Then

                            FORAMP(Bn, Cnt1, J, 2) = CDbl(FF(I))

                        End If

                        If Cnt2 = 4 Then

                            FORPHA(Bn, Cnt1, J, 2) = CDbl(FF(I))

                        End If

                        If Cnt2 = 5 Then

                            FORAMP(Bn, Cnt1, J, 3) = CDbl(FF(I))

                        End If

                        If Cnt2 = 6 Then

                            FORPHA(Bn, Cnt1, J, 3) = CDbl(FF(I))

                        End If

                        If Cnt2 = 7 Then

                            FORAMP(Bn, Cnt1, J, 4) = CDbl(FF(I))

                        End If

                        If Cnt2 = 8 Then

                            FORPHA(Bn, Cnt1, J, 4) = CDbl(FF(I))

                        End If

                        If Cnt2 = 9 Then

                            FORAMP(Bn, Cnt1, J, 5) = CDbl(FF(I))

                        End If

                        If Cnt2 = 10 Then

                            FORPHA(Bn, Cnt1, J, 5) = CDbl(FF(I))

                        End If

                        If Cnt2 = 11 Then

                            FORAMP(Bn, Cnt1, J, 6) = CDbl(FF(I))

                        End If

                        If Cnt2 = 12 Then

                            FORPHA(Bn, Cnt1, J, 6) = CDbl(FF(I))

                            ' Reading stops after field 12, so any further fields on the row are
                            ' ignored.
                            Exit For

                        Else

                            Cnt2 = Cnt2 + 1

                        End If

                    End If

                Next

                '<----Force  and Moment Matrix Result---->

            Next

        Next

    End Sub

#End Region

End Class

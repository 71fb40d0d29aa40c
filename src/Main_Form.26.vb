' Reads result text files for one model from a folder named after the model number, and writes the
' motion results into worksheet cells. Read_ForceResult and Read_MotionResult parse the same
' layout: a row of headings at line index 2, then one block of nmode data rows for each wave
' direction. Each row holds amplitude and phase pairs for six components, stored into
' FORAMP/FORPHA or MOTAMP/MOTPHA by model, row, direction and component. Both readers take their
' block sizes from the shared arrays Wlength and WAng, whose element 0 holds the count, so these
' and FolderAdd must be set before any call. Output_Motion calls Read_MotionResult first, then
' lays out the sheet with the same row formula the reader uses for the file.
Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills TableTitle(1) to TableTitle(13) from the headings and loads every data row of the
    ''' ForceResult file for model Bn. The caller's array needs an upper bound of at least 13, and
    ''' the file needs enough lines for all blocks, or indexing Line throws.
    ''' </summary>
    Private Sub Read_ForceResult(ByVal Bn, ByRef TableTitle)
        ' Path is FolderAdd followed by \Model_<Bn>\ForceResult, so Bn = 2 gives
        ' ...\Model_2\ForceResult.
        Dim FileAdd As String = FolderAdd & "\Model_" & Bn & "\ForceResult"
        Dim StreamReader As New System.IO.StreamReader(FileAdd)
        Dim Totalline As String = StreamReader.ReadToEnd()
        StreamReader.Close()
        ' The whole file is read and the reader closed before any parsing, so every later step
        ' works on this in-memory array of lines.
        Dim Line() As String = Totalline.Split(vbNewLine)
        Dim LineNumber As Integer
        Dim fs() As String
        LineNumber = 0
        fs = Line(LineNumber).Split()
        ' Element 0 of Wlength gives the number of data rows per block, and element 0 of WAng
        ' gives the number of wave directions; together they drive both loops below.
        Dim nmode As Integer = Wlength(0)
        Dim TOTALFREQ As Integer = WAng(0)
        Dim islandflag As Integer = 0
        fs = Line(2).Split()
        Dim isload As Integer = 0
        For i = 0 To fs.Length - 1
            ' Split() with no arguments breaks on whitespace, so repeated spaces leave empty
            ' pieces. Only pieces whose first character is a letter, digit or punctuation count as
            ' a column, and because "-" is punctuation, negative numbers count too.
            If Char.IsLetterOrDigit(fs(i)) Or Char.IsPunctuation(fs(i)) Then
                If isload = 0 Then
                    TableTitle(1) = fs(i)
                End If
                If isload = 1 Then
                    TableTitle(2) = fs(i)
                End If
                If isload = 2 Then
                    TableTitle(3) = fs(i)
                End If
                If isload = 3 Then
                    TableTitle(4) = fs(i)
                End If
                If isload = 4 Then
                    TableTitle(5) = fs(i)
                End If
                If isload = 5 Then
                    TableTitle(6) = fs(i)
                End If
                If isload = 6 Then
                    TableTitle(7) = fs(i)
                End If
                If isload = 7 Then
                    TableTitle(8) = fs(i)
                End If
                If isload = 8 Then
                    TableTitle(9) = fs(i)
                End If
                If isload = 9 Then
                    TableTitle(10) = fs(i)
                End If
                If isload = 10 Then
                    TableTitle(11) = fs(i)
                End If
                If isload = 11 Then
                    TableTitle(12) = fs(i)
                End If
                ' The 13th counted heading ends the scan, so any further text on the line is
                ' ignored.
                If isload = 12 Then
                    TableTitle(13) = fs(i)
                    Exit For
                End If
                isload = isload + 1
            End If
        Next
        For WavLenth = 1 To TOTALFREQ
            Dim WXX As Integer
            WXX = 3 + ((nmode + 3) * (WavLenth - 1))
            Dim Order As Integer = 0
            For FileOrder = WXX To WXX + nmode - 1
                ' Order numbers the rows within the block from 1 to nmode, whatever the block's
                ' position in the file.
                Order = Order + 1
                fs = Line(FileOrder).Split()
                Dim isload1 As Integer = 0
                For i = 0 To ((fs.Length - 1))
                    If Char.IsLetterOrDigit(fs(i)) Or Char.IsPunctuation(fs(i)) Then

                        ' Counted column 0 is skipped. Columns 1 to 12 alternate amplitude and
                        ' phase, so column 2k-1 is the amplitude and column 2k the phase of
                        ' component k, for k from 1 to 6.
                        If isload1 = 1 Then
                            FORAMP(Bn, Order, WavLenth, 1) = fs(i)
                        End If
                        If isload1 = 2 Then
                            FORPHA(Bn, Order, WavLenth, 1) = fs(i)
                        End If
                        If isload1 = 3 Then
                            FORAMP(Bn, Order, WavLenth, 2) = fs(i)
                        End If
                        If isload1 = 4 Then
                            FORPHA(Bn, Order, WavLenth, 2) = fs(i)
                        End If
                        If isload1 = 5 Then
                            FORAMP(Bn, Order, WavLenth, 3) = fs(i)
                        End If
                        If isload1 = 6 Then
                            FORPHA(Bn, Order, WavLenth, 3) = fs(i)
                        End If
                        If isload1 = 7 Then
                            FORAMP(Bn, Order, WavLenth, 4) = fs(i)
                        End If
                        If isload1 = 8 Then
                            FORPHA(Bn, Order, WavLenth, 4) = fs(i)
                        End If
                        If isload1 = 9 Then
                            FORAMP(Bn, Order, WavLenth, 5) = fs(i)
                        End If
                        If isload1 = 10 Then
                            FORPHA(Bn, Order, WavLenth, 5) = fs(i)
                        End If
                        If isload1 = 11 Then
                            FORAMP(Bn, Order, WavLenth, 6) = fs(i)
                        End If
                        If isload1 = 12 Then
                            FORPHA(Bn, Order, WavLenth, 6) = fs(i)
                            ' After column 12 the rest of the row is not read.
                            Exit For
                        End If

                        isload1 = isload1 + 1
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Loads the motion results of model Bn and writes them to Wsh as one section per wave
    ''' direction, each headed by the direction and the 13 column titles read from the file.
    ''' </summary>
    Private Sub Output_Motion(ByVal Bn)
        ' Indices 1 to 13 receive the titles; index 0 is left unused.
        Dim Totalline(13) As String
        Call Read_MotionResult(Bn, Totalline)
        Dim count As Integer = 0
        Dim nmode As Integer = Wlength(0)
        Dim TOTALFREQ As Integer = WAng(0)
        For kxx = 1 To TOTALFREQ
            Dim Nstart As Integer
            ' Uses the same start formula as the reader, so sheet rows line up with file line
            ' indices. With nmode = 10, direction 1 puts its label on row 1, titles on row 2 and
            ' data on rows 3 to 12; direction 2 puts its label on row 14, titles on row 15 and
            ' data on rows 16 to 25.
            Nstart = 3 + ((nmode + 3) * (kxx - 1))
            Wsh.Cells(Nstart - 2, 1) = "WaveDirection(deg)"
            Wsh.Cells(Nstart - 2, 2) = WAng(kxx)
            For i = 1 To 13
                Wsh.Cells(Nstart - 1, i) = Totalline(i)
            Next

            For Mx = Nstart To Nstart + nmode - 1
                ' Mx - Nstart + 1 turns the sheet row back into the 1-based row within the block.
                ' Column 1 takes its value from Wlength, not from the file's skipped first column,
                ' and columns 2 to 13 hold amplitude then phase for components 1 to 6.
                Wsh.Cells(Mx, 1) = Wlength(Mx - Nstart + 1)
                Wsh.Cells(Mx, 2) = MOTAMP(Bn, Mx - Nstart + 1, kxx, 1)
                Wsh.Cells(Mx, 3) = MOTPHA(Bn, Mx - Nstart + 1, kxx, 1)
                Wsh.Cells(Mx, 4) = MOTAMP(Bn, Mx - Nstart + 1, kxx, 2)
                Wsh.Cells(Mx, 5) = MOTPHA(Bn, Mx - Nstart + 1, kxx, 2)
                Wsh.Cells(Mx, 6) = MOTAMP(Bn, Mx - Nstart + 1, kxx, 3)
                Wsh.Cells(Mx, 7) = MOTPHA(Bn, Mx - Nstart + 1, kxx, 3)
                Wsh.Cells(Mx, 8) = MOTAMP(Bn, Mx - Nstart + 1, kxx, 4)
                Wsh.Cells(Mx, 9) = MOTPHA(Bn, Mx - Nstart + 1, kxx, 4)
                Wsh.Cells(Mx, 10) = MOTAMP(Bn, Mx - Nstart + 1, kxx, 5)
                Wsh.Cells(Mx, 11) = MOTPHA(Bn, Mx - Nstart + 1, kxx, 5)
                Wsh.Cells(Mx, 12) = MOTAMP(Bn, Mx - Nstart + 1, kxx, 6)
                Wsh.Cells(Mx, 13) = MOTPHA(Bn, Mx - Nstart + 1, kxx, 6)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Parses exactly as Read_ForceResult does, but reads the MotionResult file of model Bn and
    ''' stores into MOTAMP and MOTPHA. Output_Motion relies on it filling TableTitle(1) to
    ''' TableTitle(13) and every block for directions 1 to WAng(0).
    ''' </summary>
    Private Sub Read_MotionResult(ByVal Bn, ByRef TableTitle)
        Dim FileAdd As String = FolderAdd & "\Model_" & Bn & "\MotionResult"
        Dim StreamReader As New System.IO.StreamReader(FileAdd)
        Dim Totalline As String = StreamReader.ReadToEnd()
        StreamReader.Close()
        Dim Line() As String = Totalline.Split(vbNewLine)
        Dim LineNumber As Integer
        Dim fs() As String
        LineNumber = 0
        fs = Line(LineNumber).Split()
        Dim nmode As Integer = Wlength(0)
        Dim TOTALFREQ As Integer = WAng(0)
        Dim islandflag As Integer = 0
        ' Headings come from line index 2 and are counted the same way as the data columns.
        fs = Line(2).Split()
        Dim isload As Integer = 0
        For i = 0 To fs.Length - 1
            If Char.IsLetterOrDigit(fs(i)) Or Char.IsPunctuation(fs(i)) Then
                If isload = 0 Then
                    TableTitle(1) = fs(i)
                End If
                If isload = 1 Then
                    TableTitle(2) = fs(i)
                End If
                If isload = 2 Then
                    TableTitle(3) = fs(i)
                End If
                If isload = 3 Then
                    TableTitle(4) = fs(i)
                End If
                If isload = 4 Then
                    TableTitle(5) = fs(i)
                End If
                If isload = 5 Then
                    TableTitle(6) = fs(i)
                End If
                If isload = 6 Then
                    TableTitle(7) = fs(i)
                End If
                If isload = 7 Then
                    TableTitle(8) = fs(i)
                End If
                If isload = 8 Then
                    TableTitle(9) = fs(i)
                End If
                If isload = 9 Then
                    TableTitle(10) = fs(i)
                End If
                If isload = 10 Then
                    TableTitle(11) = fs(i)
                End If
                If isload = 11 Then
                    TableTitle(12) = fs(i)
                End If
                If isload = 12 Then
                    TableTitle(13) = fs(i)
                    Exit For
                End If
                isload = isload + 1
            End If
        Next
        For WavLenth = 1 To TOTALFREQ
            Dim WXX As Integer
            WXX = 3 + ((nmode + 3) * (WavLenth - 1))
            Dim Order As Integer = 0
            For FileOrder = WXX To WXX + nmode - 1
                Order = Order + 1
                fs = Line(FileOrder).Split()
                Dim isload1 As Integer = 0
                For i = 0 To ((fs.Length - 1))
                    If Char.IsLetterOrDigit(fs(i)) Or Char.IsPunctuation(fs(i)) Then

                        ' Column 0 of each row is skipped; the pairs for components 1 to 6 fill
                        ' columns 1 to 12.
                        If isload1 = 1 Then
                            MOTAMP(Bn, Order, WavLenth, 1) = fs(i)
                        End If
                        If isload1 = 2 Then
                            MOTPHA(Bn, Order, WavLenth, 1) = fs(i)
                        End If
                        If isload1 = 3 Then
                            MOTAMP(Bn, Order, WavLenth, 2) = fs(i)
                        End If
                        If isload1 = 4 Then
                            MOTPHA(Bn, Order, WavLenth, 2) = fs(i)
                        End If
                        If isload1 = 5 Then
                            MOTAMP(Bn, Order, WavLenth, 3) = fs(i)
                        End If
                        If isload1 = 6 Then
                            MOTPHA(Bn, Order, WavLenth, 3) = fs(i)
                        End If
                        If isload1 = 7 Then
                            MOTAMP(Bn, Order, WavLenth, 4) = fs(i)
                        End If
                        If isload1 = 8 Then
                            MOTPHA(Bn, Order, WavLenth, 4) = fs(i)
                        End If
                        If isload1 = 9 Then
                            MOTAMP(Bn, Order, WavLenth, 5) = fs(i)
                        End If
                        If isload1 = 10 Then
                            MOTPHA(Bn, Order, WavLenth, 5) = fs(i)
                        End If
                        If isload1 = 11 Then
                            MOTAMP(Bn, Order, WavLenth, 6) = fs(i)
                        End If
                        If isload1 = 12 Then
                            MOTPHA(Bn, Order, WavLenth, 6) = fs(i)
                            Exit For
                        End If

                        isload1 = isload1 + 1
                    End If
                Next
            Next
        Next
    End Sub
End Class

' Loads waveguide conditions and the energy check results for one model from text files under
' FolderAdd into fields that the rest of the form shares. ReadWaveCond fills Wlength and WAng and
' stores each array's count in element 0. It must run before Read_EnergyResult, which takes its
' number of wavelength blocks from Wlength(0). Both methods read a whole file, close it, split it
' into lines and then pick whitespace-separated fields by position, counting only tokens whose
' first character is a letter, digit or punctuation mark. Read_EnergyResult fills TableTitle and
' the Chk_Pres, Chk_Ener and Chk_Err entries for the model number it is given.
Partial Public Class Execution_Result
    Inherits Form

#Region " read data and results"
    '*********READ WAVEGUIDE CONDITIONS**********************
    Private Sub ReadWaveCond()
        Dim Path As String = FolderAdd + "\General\WaveData"
        ' A missing WaveData file makes the StreamReader constructor throw, and this method does
        ' not catch the exception, so it reaches the caller.
        Dim reader As New IO.StreamReader(Path)

        Dim SeparatedLine() As String
        Dim temp As String = reader.ReadToEnd
        ' The whole text is read and the reader is closed before any parsing starts, so the file
        ' is not held open while the lines are processed.
        reader.Close()
        Dim AllLines() As String = temp.Split(vbCrLf)
        Dim SeparatedLineindex As Integer = 0
        Dim i As Integer
        Dim Counter As Integer

        SeparatedLine = AllLines(SeparatedLineindex).Split
        SeparatedLine = AllLines(0).Split
        Dim noWavelength As Integer = TextNumber(SeparatedLine, 1)
        Dim NoWaveAng As Integer = TextNumber(SeparatedLine, 3)
        ' Each header line gives the number of entries in its section. ReDim then sizes each array
        ' to count + 1 elements, so the data sits at 1 to count and element 0 keeps the count for
        ' later readers such as Read_EnergyResult.
        SeparatedLine = AllLines(noWavelength).Split
        Dim NoWavlength As Integer = TextNumber(SeparatedLine, 1)
        SeparatedLine = AllLines(NoWaveAng).Split
        Dim NoWavAng As Integer = TextNumber(SeparatedLine, 1)
        ReDim Wlength(NoWavlength)
        ReDim WAng(NoWavAng)
        Wlength(0) = NoWavlength
        WAng(0) = NoWavAng

        '****************************************************************
        '***Wavelength
        Counter = 0
        For i = noWavelength + 1 To noWavelength + NoWavlength
            SeparatedLine = AllLines(i).Split
            SeparatedLineindex = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                ' When a token is passed where a Char is expected, only its first character is
                ' tested. Empty tokens left by repeated spaces become Chr(0) and are not counted,
                ' and tokens that start with a symbol such as '+' are also skipped. Because '-'
                ' and '.' count as punctuation, negative and decimal numbers are kept.
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    ' SeparatedLineindex is reused here as a counter of accepted tokens. The first
                    ' token on the line is passed over, the second (index 1) is stored, and Exit
                    ' For ends the scan at that point.
                    If SeparatedLineindex = 1 Then
                        Counter += 1
                        Wlength(Counter) = SeparatedLine(j)
                        Exit For
                    End If
                    SeparatedLineindex += 1
                End If
            Next
        Next
        '****************************************************************
        '***Wave angle
        Counter = 0
        ' Angles are read the same way, from the NoWavAng lines that directly follow the angle
        ' header line.
        For i = NoWaveAng + 1 To NoWaveAng + NoWavAng
            SeparatedLine = AllLines(i).Split
            SeparatedLineindex = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If SeparatedLineindex = 1 Then
                        Counter += 1
                        WAng(Counter) = SeparatedLine(j)
                        Exit For
                    End If
                    SeparatedLineindex += 1
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Bn selects the Model_&lt;Bn&gt; folder and also gives the first index of every Chk entry
    ''' written. TableTitle is written at indices 1 to 3, so the caller must pass an object that can
    ''' be indexed that far.
    ''' </summary>
    Private Sub Read_EnergyResult(ByVal Bn, ByRef TableTitle)
        Dim Path As String = FolderAdd + "\Model_" & Bn & "\EnergyChk"
        Dim reader As New IO.StreamReader(Path)

        Dim SeparatedLine() As String
        Dim temp As String = reader.ReadToEnd
        reader.Close()
        Dim AllLines() As String = temp.Split(vbCrLf)
        Dim SeparatedLineindex As Integer = 0
        Dim i As Integer
        Dim Counter As Integer

        SeparatedLineindex = 0
        SeparatedLine = AllLines(SeparatedLineindex).Split
        Dim Fields As Integer = 10
        ' Wlength(0) must already hold the wavelength count set by ReadWaveCond. If it is 0, the
        ' block loop below does not run and only TableTitle is filled.
        Dim NoWavlength As Integer = Wlength(0)
        Counter = 0
        SeparatedLine = AllLines(2).Split
        Counter = 0
        For j As Integer = 0 To SeparatedLine.Length - 1
            If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                If Counter = 0 Then
                    TableTitle(1) = SeparatedLine(j)
                End If
                If Counter = 1 Then
                    TableTitle(2) = SeparatedLine(j)
                End If
                If Counter = 2 Then
                    TableTitle(3) = SeparatedLine(j)
                    Exit For
                End If
                Counter += 1
            End If
        Next


        For i = 1 To NoWavlength
            SeparatedLineindex = 3 + (Fields + 3) * (i - 1)
            SeparatedLine = AllLines(SeparatedLineindex).Split
            Counter = 0
            ' On each data line the first accepted token is ignored, and the next three go to
            ' Chk_Pres, Chk_Ener and Chk_Err under the same index. Exit For then stops the scan,
            ' so anything after the fourth token is never read.
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        ' The last two indices are fixed by the line's offset within the block.
                        ' Offsets 0 to 9 map to (1,1), (1,5), (5,1), (5,5), (2,2), (2,4), (4,2),
                        ' (4,4), (3,3) and (6,6), so a change to the file's row order must be
                        ' matched here.
                        Chk_Pres(Bn, i, 1, 1) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 1, 1) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 1, 1) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            ' Offset 1 of the block fills index pair (1,5); the parsing is the same as for offset
            ' 0.
            SeparatedLine = AllLines(SeparatedLineindex + 1).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 1, 5) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 1, 5) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 1, 5) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            SeparatedLine = AllLines(SeparatedLineindex + 2).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 5, 1) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 5, 1) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 5, 1) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            SeparatedLine = AllLines(SeparatedLineindex + 3).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 5, 5) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 5, 5) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 5, 5) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            ' Offsets 4 to 7 fill the pairs (2,2), (2,4), (4,2) and (4,4), in that order.
            SeparatedLine = AllLines(SeparatedLineindex + 4).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 2, 2) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 2, 2) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 2, 2) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            SeparatedLine = AllLines(SeparatedLineindex + 5).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 2, 4) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 2, 4) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 2, 4) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            SeparatedLine = AllLines(SeparatedLineindex + 6).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 4, 2) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 4, 2) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 4, 2) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            SeparatedLine = AllLines(SeparatedLineindex + 7).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 4, 4) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 4, 4) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 4, 4) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            ' Offset 8 fills the pair (3,3).
            SeparatedLine = AllLines(SeparatedLineindex + 8).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 3, 3) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 3, 3) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 3, 3) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next
            ' Offset 9 is the last line read in the block and fills the pair (6,6). Offsets 10 to
            ' 12 are skipped before the next block begins.
            SeparatedLine = AllLines(SeparatedLineindex + 9).Split
            Counter = 0
            For j As Integer = 0 To SeparatedLine.Length - 1
                If (Char.IsLetterOrDigit(SeparatedLine(j))) Or (Char.IsPunctuation(SeparatedLine(j))) Then
                    If Counter = 1 Then
                        Chk_Pres(Bn, i, 6, 6) = SeparatedLine(j)
                    End If
                    If Counter = 2 Then
                        Chk_Ener(Bn, i, 6, 6) = SeparatedLine(j)
                    End If
                    If Counter = 3 Then
                        Chk_Err(Bn, i, 6, 6) = SeparatedLine(j)
                        Exit For
                    End If
                    Counter += 1
                End If
            Next

        Next
    End Sub

#End Region

End Class

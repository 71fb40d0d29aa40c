Imports System.IO

Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    Public Sub ReadHydroStatic(ModelNum)
        Dim Text, LineSplit() As String
        Dim i, j As Integer
        Dim FileAdd As String = FolderAdd + "\Model_" & ModelNum & "\Hydrostatic"
        Dim SR As New StreamReader(FileAdd)
        ' The whole file is read into memory and the reader closed before any parsing, so
        ' everything below works only on the Line array.
        Text = SR.ReadToEnd
        SR.Close()
        ' Each line is later split again by Split() with no arguments, which breaks on any
        ' white-space character, so a line-feed left at the start of a line would only add an
        ' empty token.
        Dim Line() As String = Text.Split(vbCrLf)
        i = 0
        j = 0
        LineSplit = Line(i).Split()
        LineSplit = Line(0).Split()
        ' Values are taken by position alone and no label in the line is checked, so moving a row
        ' in the file shifts every later value into the wrong variable.
        MLength = TextNumber(LineSplit, 1)
        LineSplit = Line(1).Split()
        MBrdth = TextNumber(LineSplit, 1)
        LineSplit = Line(2).Split()
        CB = TextNumber(LineSplit, 1)
        LineSplit = Line(3).Split()
        CW = TextNumber(LineSplit, 1)
        LineSplit = Line(4).Split()
        KXX = TextNumber(LineSplit, 1)
        LineSplit = Line(5).Split()
        KYY = TextNumber(LineSplit, 1)
        LineSplit = Line(6).Split()
        KZZ = TextNumber(LineSplit, 1)
        LineSplit = Line(7).Split()
        OG = TextNumber(LineSplit, 1)
        LineSplit = Line(8).Split()
        GML = TextNumber(LineSplit, 1)
        LineSplit = Line(9).Split()
        GMB = TextNumber(LineSplit, 1)
        LineSplit = Line(10).Split()
        VOL = TextNumber(LineSplit, 1)
        LineSplit = Line(11).Split()
        WAREA = TextNumber(LineSplit, 1)
        LineSplit = Line(12).Split()
        RNON = TextNumber(LineSplit, 1)
        LineSplit = Line(13).Split()
        DNON = TextNumber(LineSplit, 1)
        LineSplit = Line(14).Split()
        AWLVOL = TextNumber(LineSplit, 1)
        LineSplit = Line(15).Split()
        ' Only these three and ModelType are stored per model. The scalars above are overwritten
        ' on each call and keep the last model read.
        PSurge(ModelNum) = TextNumber(LineSplit, 1)
        LineSplit = Line(16).Split()
        PSway(ModelNum) = TextNumber(LineSplit, 1)
        LineSplit = Line(17).Split()
        PHeadAng(ModelNum) = TextNumber(LineSplit, 1)
        LineSplit = Line(18).Split()
        j = 0
        For i = 0 To LineSplit.Length - 1
            ' Char.IsPunctuation accepts '-' and '.', but '+' is classed as a math symbol, so a
            ' token beginning with '+' is skipped here and in the readers below.
            If Char.IsLetterOrDigit(CChar(LineSplit(i))) Or Char.IsPunctuation(CChar(LineSplit(i))) Then
                If j = 0 Then
                    ModelType(ModelNum) = LineSplit(i)
                    ' Returns at the first token, so j never passes 0.
                    Exit Sub
                End If
                j = j + 1
            End If
        Next
    End Sub
    Private Sub Read_MotionResult(Bn, ByRef TableTitle)
        Dim Text, LineSplit() As String
        Dim i, j As Integer
        Dim Nw, nAng As Integer
        Dim k, Rstart, Rend As Integer
        Dim FileAdd As String = FolderAdd + "\Model_" & Bn & "\MotionResult"
        Dim SR As New StreamReader(FileAdd)
        Text = SR.ReadToEnd
        SR.Close()
        Dim Line() As String = Text.Split(vbCrLf)
        i = 0
        LineSplit = Line(i).Split()
        ' Both counts come from the first elements of the shared Wlength and WAng arrays, not from
        ' the file, so they must match the file's layout. CInt rounds a fractional value to the
        ' nearest integer, with halves going to even. The file needs at least 3 + (Nw + 3) * (nAng
        ' - 1) + Nw lines, or Line(Rend) throws.
        Nw = CInt(Wlength(0))
        nAng = CInt(WAng(0))
        j = 0
        LineSplit = Line(2).Split()
        j = 0
        For i = 0 To LineSplit.Length - 1
            If Char.IsLetterOrDigit(CChar(LineSplit(i))) Or Char.IsPunctuation(CChar(LineSplit(i))) Then
                If j = 0 Then
                    ' Title token j goes to TableTitle(j + 1), so TableTitle(0) is never written
                    ' and the array needs an upper bound of at least 13. A line with fewer tokens
                    ' leaves the later entries as they were.
                    TableTitle(1) = LineSplit(i)
                End If
                If j = 1 Then
                    TableTitle(2) = LineSplit(i)
                End If
                If j = 2 Then
                    TableTitle(3) = LineSplit(i)
                End If
                If j = 3 Then
                    TableTitle(4) = LineSplit(i)
                End If
                If j = 4 Then
                    TableTitle(5) = LineSplit(i)
                End If
                If j = 5 Then
                    TableTitle(6) = LineSplit(i)
                End If
                If j = 6 Then
                    TableTitle(7) = LineSplit(i)
                End If
                If j = 7 Then
                    TableTitle(8) = LineSplit(i)
                End If
                If j = 8 Then
                    TableTitle(9) = LineSplit(i)
                End If
                If j = 9 Then
                    TableTitle(10) = LineSplit(i)
                End If
                If j = 10 Then
                    TableTitle(11) = LineSplit(i)
                End If
                If j = 11 Then
                    TableTitle(12) = LineSplit(i)
                End If
                If j = 12 Then
                    TableTitle(13) = LineSplit(i)
                    ' Titles after the 13th are ignored.
                    Exit For
                End If
                j = j + 1
            End If
        Next
        For k = 1 To nAng
            Rstart = 3 + (Nw + 3) * (k - 1)
            ' i is reset for each block and counts its rows from 1 to Nw, so the same row position
            ' in every block lands on the same second index.
            i = 0
            For Rend = Rstart To Rstart + Nw - 1
                i = i + 1
                ' Every array written below needs upper bounds of at least Bn, Nw, nAng and 6 in
                ' its four dimensions, else the assignment throws IndexOutOfRangeException.
                LineSplit = Line(Rend).Split()
                j = 0
                For z = 0 To LineSplit.Length - 1
                    ' Split() with no arguments returns empty strings between repeated spaces, and
                    ' testing the first character drops those. Negative values still count, since
                    ' '-' is punctuation.
                    If Char.IsLetterOrDigit(CChar(LineSplit(z))) Or Char.IsPunctuation(CChar(LineSplit(z))) Then
                        ' Token 0, the first column, is not stored. Tokens 1 to 12 alternate
                        ' amplitude and phase for degrees of freedom 1 to 6, so token 7 is the
                        ' amplitude of degree 4.
                        If j = 1 Then
                            ' CDbl parses with the current culture's number format and throws
                            ' InvalidCastException on a token that is not a number, which ends the
                            ' read with the arrays partly filled.
                            MOTAMP(Bn, i, k, 1) = CDbl(LineSplit(z))
                        End If
                        If j = 2 Then
                            MOTPHA(Bn, i, k, 1) = CDbl(LineSplit(z))
                        End If
                        If j = 3 Then
                            MOTAMP(Bn, i, k, 2) = CDbl(LineSplit(z))
                        End If
                        If j = 4 Then
                            MOTPHA(Bn, i, k, 2) = CDbl(LineSplit(z))
                        End If
                        If j = 5 Then
                            MOTAMP(Bn, i, k, 3) = CDbl(LineSplit(z))
                        End If
                        If j = 6 Then
                            MOTPHA(Bn, i, k, 3) = CDbl(LineSplit(z))
                        End If
                        If j = 7 Then
                            MOTAMP(Bn, i, k, 4) = CDbl(LineSplit(z))
                        End If
                        If j = 8 Then
                            MOTPHA(Bn, i, k, 4) = CDbl(LineSplit(z))
                        End If
                        If j = 9 Then
                            MOTAMP(Bn, i, k, 5) = CDbl(LineSplit(z))
                        End If
                        If j = 10 Then
                            MOTPHA(Bn, i, k, 5) = CDbl(LineSplit(z))
                        End If
                        If j = 11 Then
                            MOTAMP(Bn, i, k, 6) = CDbl(LineSplit(z))
                        End If
                        If j = 12 Then
                            MOTPHA(Bn, i, k, 6) = CDbl(LineSplit(z))
                            ' Columns after the twelfth are ignored. A row with fewer columns
                            ' leaves the later entries holding whatever they held before.
                            Exit For
                        End If
                        j = j + 1
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Same file layout and column mapping as Read_MotionResult, read from InteractionMotResult
    ''' into IntMotAmp and IntMotPhs.
    ''' </summary>
    Private Sub Read_InterMotResult(Bn, ByRef TableTitle)
        Dim Text, LineSplit() As String
        Dim i, j As Integer
        Dim Nw, nAng As Integer
        Dim k, Rstart, Rend As Integer
        ' Nw and nAng again come from Wlength(0) and WAng(0), so this file must use the same block
        ' sizes as the MotionResult file.
        Dim FileAdd As String = FolderAdd + "\Model_" & Bn & "\InteractionMotResult"
        Dim SR As New StreamReader(FileAdd)
        Text = SR.ReadToEnd
        SR.Close()
        Dim Line() As String = Text.Split(vbCrLf)
        i = 0
        LineSplit = Line(i).Split()
        Nw = CInt(Wlength(0))
        nAng = CInt(WAng(0))
        j = 0
        LineSplit = Line(2).Split()
        j = 0
        For i = 0 To LineSplit.Length - 1
            If Char.IsLetterOrDigit(CChar(LineSplit(i))) Or Char.IsPunctuation(CChar(LineSplit(i))) Then
                If j = 0 Then
                    TableTitle(1) = LineSplit(i)
                End If
                If j = 1 Then
                    TableTitle(2) = LineSplit(i)
                End If
                If j = 2 Then
                    TableTitle(3) = LineSplit(i)
                End If
                If j = 3 Then
                    TableTitle(4) = LineSplit(i)
                End If
                If j = 4 Then
                    TableTitle(5) = LineSplit(i)
                End If
                If j = 5 Then
                    TableTitle(6) = LineSplit(i)
                End If
                If j = 6 Then
                    TableTitle(7) = LineSplit(i)
                End If
                If j = 7 Then
                    TableTitle(8) = LineSplit(i)
                End If
                If j = 8 Then
                    TableTitle(9) = LineSplit(i)
                End If
                If j = 9 Then
                    TableTitle(10) = LineSplit(i)
                End If
                If j = 10 Then
                    TableTitle(11) = LineSplit(i)
                End If
                If j = 11 Then
                    TableTitle(12) = LineSplit(i)
                End If
                If j = 12 Then
                    TableTitle(13) = LineSplit(i)
                    Exit For
                End If
                j = j + 1
            End If
        Next
        For k = 1 To nAng
            Rstart = 3 + (Nw + 3) * (k - 1)
            i = 0
            For Rend = Rstart To Rstart + Nw - 1
                i = i + 1
                LineSplit = Line(Rend).Split()
                j = 0
                For z = 0 To LineSplit.Length - 1
                    If Char.IsLetterOrDigit(CChar(LineSplit(z))) Or Char.IsPunctuation(CChar(LineSplit(z))) Then
                        If j = 1 Then
                            ' IntMotAmp and IntMotPhs need the same four-dimensional bounds as
                            ' MOTAMP and MOTPHA, since they are indexed the same way.
                            IntMotAmp(Bn, i, k, 1) = CDbl(LineSplit(z))
                        End If
                        If j = 2 Then
                            IntMotPhs(Bn, i, k, 1) = CDbl(LineSplit(z))
                        End If
                        If j = 3 Then
                            IntMotAmp(Bn, i, k, 2) = CDbl(LineSplit(z))
                        End If
                        If j = 4 Then
                            IntMotPhs(Bn, i, k, 2) = CDbl(LineSplit(z))
                        End If
                        If j = 5 Then
                            IntMotAmp(Bn, i, k, 3) = CDbl(LineSplit(z))
                        End If
                        If j = 6 Then
                            IntMotPhs(Bn, i, k, 3) = CDbl(LineSplit(z))
                        End If
                        If j = 7 Then
                            IntMotAmp(Bn, i, k, 4) = CDbl(LineSplit(z))
                        End If
                        If j = 8 Then
                            IntMotPhs(Bn, i, k, 4) = CDbl(LineSplit(z))
                        End If
                        If j = 9 Then
                            IntMotAmp(Bn, i, k, 5) = CDbl(LineSplit(z))
                        End If
                        If j = 10 Then
                            IntMotPhs(Bn, i, k, 5) = CDbl(LineSplit(z))
                        End If
                        If j = 11 Then
                            IntMotAmp(Bn, i, k, 6) = CDbl(LineSplit(z))
                        End If
                        If j = 12 Then
                            IntMotPhs(Bn, i, k, 6) = CDbl(LineSplit(z))
                            Exit For
                        End If
                        j = j + 1
                    End If
                Next
            Next
        Next

    End Sub
    ''' <summary>
    ''' Reads FolderAdd\Model_&lt;Bn&gt;\InteractionTotForceResult with the same block geometry as
    ''' the two readers above. Its title line yields only seven entries, TableTitle(1) to
    ''' TableTitle(7), and each data row yields six values, all stored in IntForAmp, with no phase
    ''' array filled.
    ''' </summary>
    Private Sub Read_InterForResult(Bn, ByRef TableTitle)
        Dim Text, LineSplit() As String
        Dim i, j As Integer
        Dim Nw, nAng As Integer
        Dim k, Rstart, Rend As Integer
        Dim ResultFile As String = FolderAdd + "\Model_" & Bn & "\InteractionTotForceResult"
        Dim SR As New StreamReader(ResultFile)
        Text = SR.ReadToEnd
        SR.Close()
        Dim Line() As String = Text.Split(vbCrLf)
        i = 0
        LineSplit = Line(i).Split()
        ' The counts come from Wlength(0) and WAng(0) as in the other readers, so this file's
        ' blocks must also hold Nw rows each.
        Nw = CInt(Wlength(0))
        nAng = CInt(WAng(0))
        j = 0
        LineSplit = Line(2).Split()
        j = 0
        For i = 0 To LineSplit.Length - 1
            If Char.IsLetterOrDigit(CChar(LineSplit(i))) Or Char.IsPunctuation(CChar(LineSplit(i))) Then
                If j = 0 Then
                    TableTitle(1) = LineSplit(i)
                End If
                If j = 1 Then
                    TableTitle(2) = LineSplit(i)
                End If
                If j = 2 Then
                    TableTitle(3) = LineSplit(i)
                End If
                If j = 3 Then
                    TableTitle(4) = LineSplit(i)
                End If
                If j = 4 Then
                    TableTitle(5) = LineSplit(i)
                End If
                If j = 5 Then
                    TableTitle(6) = LineSplit(i)
                End If
                If j = 6 Then
                    TableTitle(7) = LineSplit(i)
                    ' Titles after the seventh are ignored, so TableTitle(8) onward keep whatever
                    ' the caller or an earlier read left there.
                    Exit For
                End If
                j = j + 1
            End If
        Next
        For k = 1 To nAng
            Rstart = 3 + (Nw + 3) * (k - 1)
            i = 0
            For Rend = Rstart To Rstart + Nw - 1
                i = i + 1
                LineSplit = Line(Rend).Split()
                j = 0
                For z = 0 To LineSplit.Length - 1
                    If Char.IsLetterOrDigit(CChar(LineSplit(z))) Or Char.IsPunctuation(CChar(LineSplit(z))) Then
                        ' Token j goes straight to degree of freedom j, for j = 1 to 6.
                        If j = 1 Then
                            IntForAmp(Bn, i, k, 1) = CDbl(LineSplit(z))
                        End If
                        If j = 2 Then
                            IntForAmp(Bn, i, k, 2) = CDbl(LineSplit(z))
                        End If
                        If j = 3 Then
                            IntForAmp(Bn, i, k, 3) = CDbl(LineSplit(z))
                        End If
                        If j = 4 Then
                            IntForAmp(Bn, i, k, 4) = CDbl(LineSplit(z))
                        End If
                        If j = 5 Then
                            IntForAmp(Bn, i, k, 5) = CDbl(LineSplit(z))
                        End If
                        If j = 6 Then
                            IntForAmp(Bn, i, k, 6) = CDbl(LineSplit(z))
                            ' The rest of the row after the sixth value is ignored. Token 0 is
                            ' skipped as in the motion readers, so a row needs at least seven
                            ' tokens to fill all six entries.
                            Exit For
                        End If
                        j = j + 1
                    End If
                Next
            Next
        Next
    End Sub

End Class

' Parses a text result file for model Bn into the Chk_Pres, Chk_Ener and Chk_Err arrays, and
' writes the AddMass and Damping arrays to the worksheet Wsh in two layouts. The arrays are
' indexed by model, wavelength step and one of ten (i,j) pairs, always in the order
' (1,1),(1,5),(5,1),(5,5),(2,2),(2,4),(4,2),(4,4),(3,3),(6,6). All three routines loop Pnum from 1
' to Wlength(0) and use Wlength(Pnum) as that step's value. The two output routines first call
' Read_AddMDampResult with a local title array. FolderAdd, Wlength and Wsh must be set before any
' of these routines runs.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Partial Public Class Main_Form
    Inherits Form


    'the subroutine to read the Energy Result
    Private Sub Read_EnergyResult(ByVal Bn As Object, ByRef TableTitle As Object)
        Dim EnergyResult As String
        ' The file is parsed purely by fixed row positions, so it must follow the exact layout
        ' assumed below or indexing a missing row raises an error.
        Dim EnergyResultAdd As String = FolderAdd & "\Model_" & Bn & "\EnergyChk"

        Dim sr As New System.IO.StreamReader(EnergyResultAdd)
        EnergyResult = sr.ReadToEnd()
        sr.Close()

        Dim val() As String
        Dim rnum As Integer 'the number of row in the file

        Dim row() As String
        Dim ntable As Integer 'the number of rows in one table

        Dim Rend As Integer

        Dim Calnum As Integer

        ' Splitting on carriage return only means that, with CRLF endings, every row after the
        ' first starts with a line feed. The parameterless Split calls below treat that as
        ' whitespace, and the resulting empty token fails the letter/digit/punctuation test.
        row = EnergyResult.Split(Chr(13))
        'move to the row which at the Title
        rnum = 0

        val = row(rnum).Split() 'Spliting one row into parts
        ' Each wavelength block has ten data rows, and the next block starts 13 rows later (ten
        ' plus three), which is the stride used in the loop.
        ntable = 10
        ' Wlength(0) holds the number of wavelength steps and Wlength(1..Rend) the step values,
        ' which is why Pnum starts at 1.
        Rend = Wlength(0)
        Calnum = 0

        'Read the Table title
        val = row(2).Split()
        ' Row 2 holds the title. The first three tokens that pass the test go to TableTitle(1),
        ' (2) and (3), so the caller's array must reach index 3; TableTitle(0) is not touched.
        Calnum = 0
        For i As Integer = 0 To val.Length - 1
            ' val(i) is a String used where a Char is expected, so only its first character is
            ' tested. Empty tokens from runs of spaces fail the test and are not counted, while
            ' tokens starting with a letter, digit, minus sign or decimal point are counted.
            If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                If Calnum = 0 Then TableTitle(1) = val(i) 'vlue is no problem obtain it
                If Calnum = 1 Then TableTitle(2) = val(i) 'vlue is no problem obtain it
                If Calnum = 2 Then
                    TableTitle(3) = val(i) 'vlue is no problem obtain it
                    Exit For
                End If
                Calnum = Calnum + 1
            End If
        Next i

        ' rnum = 3 + 13 * (Pnum - 1): Pnum = 1 starts at row 3, Pnum = 2 at row 16 and Pnum = 3 at
        ' row 29. Rows rnum + 10 to rnum + 12 between blocks are never read.
        For Pnum = 1 To Rend
            'move to the first row of the new table
            rnum = 3 + (ntable + 3) * (Pnum - 1)

            'Read 3 * 3 table ChechList
            ' (1,1) ; (1,5) ; (5,1) ; (5,5)
            'Raw1
            val = row(rnum).Split()
            ' In every data row the first counted token (Calnum 0) is skipped. The next three go
            ' to Chk_Pres, Chk_Ener and Chk_Err for this pair, and Exit For at the third drops any
            ' trailing tokens.
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 1, 1) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 1, 1) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 1, 1) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw2
            val = row(rnum + 1).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 1, 5) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 1, 5) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 1, 5) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw3
            val = row(rnum + 2).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 5, 1) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 5, 1) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 5, 1) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw4
            val = row(rnum + 3).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 5, 5) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 5, 5) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 5, 5) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i

            ' (2,2) ; (2,4) ; (4,2) ; (4,4)
            'Raw1
            val = row(rnum + 4).Split()
            ' Rows are matched to pairs only by their offset from rnum, not by any label in the
            ' row. Reordering rows in the file would therefore store values under the wrong pair.
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 2, 2) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 2, 2) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 2, 2) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw2
            val = row(rnum + 5).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 2, 4) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 2, 4) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 2, 4) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw3
            val = row(rnum + 6).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 4, 2) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 4, 2) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 4, 2) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw4
            val = row(rnum + 7).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 4, 4) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 4, 4) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 4, 4) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            ' (3,3) ; (6,6)
            'Raw1
            val = row(rnum + 8).Split()
            ' rnum + 9 is the last row read for a block. A file with Rend steps must therefore
            ' have at least 13 * Rend carriage-return-separated rows; for example, Rend = 1 reads
            ' up to index 12.
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 3, 3) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 3, 3) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 3, 3) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
            'Raw2
            val = row(rnum + 9).Split()
            Calnum = 0
            For i As Integer = 0 To val.Length - 1
                If Char.IsLetterOrDigit(val(i)) Or Char.IsPunctuation(val(i)) Then
                    If Calnum = 1 Then Chk_Pres(Bn, Pnum, 6, 6) = val(i)
                    If Calnum = 2 Then Chk_Ener(Bn, Pnum, 6, 6) = val(i)
                    If Calnum = 3 Then
                        Chk_Err(Bn, Pnum, 6, 6) = val(i)
                        Exit For
                    End If
                    Calnum = Calnum + 1
                End If
            Next i
        Next Pnum
    End Sub

    'the subroutine to output the Added mass and Damping coeeffcient result
    Private Sub Output_AddMDamp(ByVal Bn As Object)
        Dim rnum As Integer 'the number of row in the file 
        Dim TableTitle(2) As String
        ' TableTitle is declared with indices 0 to 2, and only TableTitle(1) and (2) are written
        ' below, as headers for columns 2 and 3.
        Read_AddMDampResult(Bn, TableTitle)
        'Define the parameter

        Dim rowskip As Integer = 12 'the number rows to skip to start the next table
        ' Blocks repeat every 15 rows (rowskip + 3). Each block spans rows rnum - 2 to rnum + 11,
        ' which leaves one blank row before the next block's wavelength row.
        Dim Rend As Integer = Wlength(0)

        ' Example: Pnum = 1 gives rnum = 3, so the wavelength is on row 1 and the headers on row
        ' 2. Pnum = 2 gives rnum = 18, so its wavelength is on row 16.
        For Pnum = 1 To Rend
            'move to the first row of the new table
            rnum = 3 + (rowskip + 3) * (Pnum - 1)
            Wsh.Cells(rnum - 2, 1) = "WaveLength(m)" : Wsh.Cells(rnum - 2, 2) = Wlength(Pnum)
            Wsh.Cells(rnum - 1, 1) = "(i,j)"
            For i As Integer = 1 To 2
                Wsh.Cells(rnum - 1, i + 1) = TableTitle(i)
            Next i
            ' Column 1 holds the pair label, column 2 AddMass and column 3 Damping. Rows rnum + 4
            ' and rnum + 9 are left empty to separate the three groups of pairs.
            Wsh.Cells(rnum, 1) = "(1,1)" : Wsh.Cells(rnum, 2) = AddMass(Bn, Pnum, 1, 1) : Wsh.Cells(rnum, 3) = Damping(Bn, Pnum, 1, 1)
            Wsh.Cells(rnum + 1, 1) = "(1,5)" : Wsh.Cells(rnum + 1, 2) = AddMass(Bn, Pnum, 1, 5) : Wsh.Cells(rnum + 1, 3) = Damping(Bn, Pnum, 1, 5)
            Wsh.Cells(rnum + 2, 1) = "(5,1)" : Wsh.Cells(rnum + 2, 2) = AddMass(Bn, Pnum, 5, 1) : Wsh.Cells(rnum + 2, 3) = Damping(Bn, Pnum, 5, 1)
            Wsh.Cells(rnum + 3, 1) = "(5,5)" : Wsh.Cells(rnum + 3, 2) = AddMass(Bn, Pnum, 5, 5) : Wsh.Cells(rnum + 3, 3) = Damping(Bn, Pnum, 5, 5)

            Wsh.Cells(rnum + 5, 1) = "(2,2)" : Wsh.Cells(rnum + 5, 2) = AddMass(Bn, Pnum, 2, 2) : Wsh.Cells(rnum + 5, 3) = Damping(Bn, Pnum, 2, 2)
            Wsh.Cells(rnum + 6, 1) = "(2,4)" : Wsh.Cells(rnum + 6, 2) = AddMass(Bn, Pnum, 2, 4) : Wsh.Cells(rnum + 6, 3) = Damping(Bn, Pnum, 2, 4)
            Wsh.Cells(rnum + 7, 1) = "(4,2)" : Wsh.Cells(rnum + 7, 2) = AddMass(Bn, Pnum, 4, 2) : Wsh.Cells(rnum + 7, 3) = Damping(Bn, Pnum, 4, 2)
            Wsh.Cells(rnum + 8, 1) = "(4,4)" : Wsh.Cells(rnum + 8, 2) = AddMass(Bn, Pnum, 4, 4) : Wsh.Cells(rnum + 8, 3) = Damping(Bn, Pnum, 4, 4)

            Wsh.Cells(rnum + 10, 1) = "(3,3)" : Wsh.Cells(rnum + 10, 2) = AddMass(Bn, Pnum, 3, 3) : Wsh.Cells(rnum + 10, 3) = Damping(Bn, Pnum, 3, 3)
            Wsh.Cells(rnum + 11, 1) = "(6,6)" : Wsh.Cells(rnum + 11, 2) = AddMass(Bn, Pnum, 6, 6) : Wsh.Cells(rnum + 11, 3) = Damping(Bn, Pnum, 6, 6)

        Next Pnum
    End Sub

    'the subroutine to output the Added mass and Damping coeeffcient result
    Private Sub Output_AddMDamp2(ByVal Bn As Object)
        Dim rnum As Integer 'the number of row in the file 
        Dim TableTitle(2) As String
        ' The same AddMass and Damping values are written here as two separate tables, with one
        ' row per wavelength step and one column per pair.
        Read_AddMDampResult(Bn, TableTitle)

        'Define the parameter

        Dim rowskip As Integer = Math.Round(Wlength(0) + 4)

        'Added Mass and Damping Coefficient Result
        rnum = 3
        ' rowskip = Wlength(0) + 4 puts the damping title on row Wlength(0) + 5. With 5 steps,
        ' added mass fills rows 1 to 7, rows 8 and 9 stay blank, and damping fills rows 10 to 16.
        Wsh.Cells(rnum - 2, 1) = "Added_Mass"
        ' Column 1 holds the wavelength, and columns 2 to 11 hold the ten pairs in the same order
        ' used when reading.
        Wsh.Cells(rnum - 1, 1) = "WaveLength(m)\(i,j)"
        Wsh.Cells(rnum - 1, 2) = "(1,1)"
        Wsh.Cells(rnum - 1, 3) = "(1,5)"
        Wsh.Cells(rnum - 1, 4) = "(5,1)"
        Wsh.Cells(rnum - 1, 5) = "(5,5)"

        Wsh.Cells(rnum - 1, 6) = "(2,2)"
        Wsh.Cells(rnum - 1, 7) = "(2,4)"
        Wsh.Cells(rnum - 1, 8) = "(4,2)"
        Wsh.Cells(rnum - 1, 9) = "(4,4)"

        Wsh.Cells(rnum - 1, 10) = "(3,3)"
        Wsh.Cells(rnum - 1, 11) = "(6,6)"

        ' Step Pnum goes on row rnum + Pnum - 1, so Pnum = 1 lands on row 3, directly under the
        ' header.
        For Pnum = 1 To Wlength(0)
            'move to the first row of the new table
            Wsh.Cells(rnum + Pnum - 1, 1) = Wlength(Pnum)
            Wsh.Cells(rnum + Pnum - 1, 2) = AddMass(Bn, Pnum, 1, 1)
            Wsh.Cells(rnum + Pnum - 1, 3) = AddMass(Bn, Pnum, 1, 5)
            Wsh.Cells(rnum + Pnum - 1, 4) = AddMass(Bn, Pnum, 5, 1)
            Wsh.Cells(rnum + Pnum - 1, 5) = AddMass(Bn, Pnum, 5, 5)

            Wsh.Cells(rnum + Pnum - 1, 6) = AddMass(Bn, Pnum, 2, 2)
            Wsh.Cells(rnum + Pnum - 1, 7) = AddMass(Bn, Pnum, 2, 4)
            Wsh.Cells(rnum + Pnum - 1, 8) = AddMass(Bn, Pnum, 4, 2)
            Wsh.Cells(rnum + Pnum - 1, 9) = AddMass(Bn, Pnum, 4, 4)

            Wsh.Cells(rnum + Pnum - 1, 10) = AddMass(Bn, Pnum, 3, 3)
            Wsh.Cells(rnum + Pnum - 1, 11) = AddMass(Bn, Pnum, 6, 6)
        Next Pnum
        'Damping Coefficient 
        rnum = 3 + rowskip
        ' The header layout is identical to the added mass table, only shifted down by rowskip
        ' rows.
        Wsh.Cells(rnum - 2, 1) = "Damping_Coefficient"
        Wsh.Cells(rnum - 1, 1) = "WaveLength(m)\(i,j)"
        Wsh.Cells(rnum - 1, 2) = "(1,1)"
        Wsh.Cells(rnum - 1, 3) = "(1,5)"
        Wsh.Cells(rnum - 1, 4) = "(5,1)"
        Wsh.Cells(rnum - 1, 5) = "(5,5)"

        Wsh.Cells(rnum - 1, 6) = "(2,2)"
        Wsh.Cells(rnum - 1, 7) = "(2,4)"
        Wsh.Cells(rnum - 1, 8) = "(4,2)"
        Wsh.Cells(rnum - 1, 9) = "(4,4)"

        Wsh.Cells(rnum - 1, 10) = "(3,3)"
        Wsh.Cells(rnum - 1, 11) = "(6,6)"

        ' Rows and columns mirror the added mass loop. A damping cell therefore refers to the same
        ' wavelength and pair as the added mass cell rowskip rows above it.
        For Pnum = 1 To Wlength(0)
            'move to the first row of the new table
            Wsh.Cells(rnum + Pnum - 1, 1) = Wlength(Pnum)
            Wsh.Cells(rnum + Pnum - 1, 2) = Damping(Bn, Pnum, 1, 1)
            Wsh.Cells(rnum + Pnum - 1, 3) = Damping(Bn, Pnum, 1, 5)
            Wsh.Cells(rnum + Pnum - 1, 4) = Damping(Bn, Pnum, 5, 1)
            Wsh.Cells(rnum + Pnum - 1, 5) = Damping(Bn, Pnum, 5, 5)

            Wsh.Cells(rnum + Pnum - 1, 6) = Damping(Bn, Pnum, 2, 2)
            Wsh.Cells(rnum + Pnum - 1, 7) = Damping(Bn, Pnum, 2, 4)
            Wsh.Cells(rnum + Pnum - 1, 8) = Damping(Bn, Pnum, 4, 2)
            Wsh.Cells(rnum + Pnum - 1, 9) = Damping(Bn, Pnum, 4, 4)

            Wsh.Cells(rnum + Pnum - 1, 10) = Damping(Bn, Pnum, 3, 3)
            Wsh.Cells(rnum + Pnum - 1, 11) = Damping(Bn, Pnum, 6, 6)
        Next Pnum

    End Sub


End Class

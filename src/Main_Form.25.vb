Imports System.Numerics
Imports Microsoft.Office.Interop
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    'border
    'result

    Private Sub Read_AddMDampResult(ByVal Bn, ByRef TableTitle)
        ' Fills AddMass(Bn, w, i, j) and Damping(Bn, w, i, j) for w from 1 to Wlength(0) and ten
        ' fixed (i, j) pairs, and stores the first two title words in TableTitle(1) and
        ' TableTitle(2), so the caller must pass an array reaching index 2. Entries for pairs not
        ' listed here are left as they were.
        Dim NewRead_AddMDampResult As String
        Dim NewRead_AddMDampResult_Folder As String
        Dim NewRead_AddMDampResult_Sr As StreamReader
        Dim NewRead_AddMDampResult_Ar As String()

        Dim NewRead_AddMDampResult_C1 As Integer
        Dim NewRead_AddMDampResult_C2 As Integer
        Dim NewRead_AddMDampResult_C3 As Integer
        Dim NewRead_AddMDampResult_C4 As Integer
        Dim NewRead_AddMDampResult_C5 As Integer
        Dim NewRead_AddMDampResult_C6 As Integer
        Dim NewRead_AddMDampResult_AllD As String()

        Dim NewRead_AddMDampResult_number_w1 As Integer
        Dim NewRead_AddMDampResult_number_beta2 As Integer
        ' Number of data lines in each block; the stride used below is Skip + 3, that is 13 lines
        ' per block.
        Dim NewRead_AddMDampResult_Skip = 10

        Dim C1 As Integer
        Dim C2 As Integer
        Dim C3 As Integer
        Dim C4 As Integer
        Dim C5 As Integer
        Dim C6 As Integer
        Dim C7 As Integer
        Dim C8 As Integer
        Dim C9 As Integer
        Dim C10 As Integer
        Dim C11 As Integer


        ' The file name has no extension and Bn is joined as text, so Bn = 3 reads
        ' FolderAdd\Model_3\AddDamp.
        NewRead_AddMDampResult_Folder = FolderAdd & "\Model_" & Bn & "\" & "AddDamp"

        ' The whole file is read at once and the reader closed before parsing, so all later
        ' indexing works on in-memory lines; a missing file makes the StreamReader constructor
        ' throw before any array is changed.
        NewRead_AddMDampResult_Sr = New StreamReader(NewRead_AddMDampResult_Folder)
        NewRead_AddMDampResult = NewRead_AddMDampResult_Sr.ReadToEnd()
        NewRead_AddMDampResult_Sr.Close()

        ' With CR LF endings every piece after the first starts with the LF; Split() below treats
        ' LF as whitespace, so it only adds an empty leading token that the character test skips.
        NewRead_AddMDampResult_Ar = NewRead_AddMDampResult.Split(Chr(13))                       'Seperate result file by "Enter"

        NewRead_AddMDampResult_C1 = 0
        NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(NewRead_AddMDampResult_C1).Split()
        ' There is one block per Wlength entry, so the block count comes from the shared
        ' Wlength(0), not from anything in this file.
        NewRead_AddMDampResult_number_w1 = Wlength(0)

        NewRead_AddMDampResult_C2 = 0

        'Read results for excel table title
        NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(2).Split()
        ' Counts only printable tokens, so a word's position is its rank among them, not its index
        ' in the split array.
        NewRead_AddMDampResult_C2 = 0
        For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
            ' Each token is converted to a Char by its first character; empty tokens left by runs
            ' of spaces become Chr(0) and fail, while a value such as -0.5 passes because '-' is
            ' punctuation.
            If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then

                If (NewRead_AddMDampResult_C2 = 0) Then
                    TableTitle(1) = NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)
                End If

                If (NewRead_AddMDampResult_C2 = 1) Then
                    TableTitle(2) = NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)
                    ' Only two title words are needed, so the scan stops once the second is
                    ' stored.
                    Exit For

                End If
                NewRead_AddMDampResult_C2 += 1
            End If
        Next

        ' Blocks are read in Wlength order, and the loop counter becomes the second index of both
        ' AddMass and Damping.
        For NewRead_AddMDampResult_C4 = 1 To NewRead_AddMDampResult_number_w1
            C1 = 3 + ((NewRead_AddMDampResult_Skip + 3) * (NewRead_AddMDampResult_C4 - 1))

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then
                    ' Counted token 0 is passed over; token 1 goes to AddMass and token 2 to
                    ' Damping, then the scan stops, so extra columns are ignored. A line with
                    ' fewer than three counted tokens leaves the entry unchanged, and CDbl parses
                    ' with the current culture and throws on a non-numeric token.
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 1, 1) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 1, 1) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1

                End If
            Next

            ' The ten lines of a block map in fixed order to (1,1), (1,5), (5,1), (5,5), (2,2),
            ' (2,4), (4,2), (4,4), (3,3) and (6,6); each line is scanned exactly like the first.
            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 1).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C5 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C5)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C5)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 1, 5) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C5))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 1, 5) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C5))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1

                End If
            Next

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 2).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C6 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C6)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C6)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 5, 1) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C6))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 5, 1) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C6))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 3).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C7 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C7)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C7)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 5, 5) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C7))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 5, 5) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C7))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            ' Nothing in a line is checked against its position, so swapping two of these blocks
            ' would silently exchange which entries they fill.
            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 4).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C8 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C8)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C8)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 2, 2) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C8))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 2, 2) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C8))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 5).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 2, 4) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 2, 4) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 6).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 4, 2) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 4, 2) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 7).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 4, 4) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 4, 4) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            ' Indices 3 and 6 are read only as the pairs (3,3) and (6,6), from offsets 8 and 9.
            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 8).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 3, 3) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 3, 3) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next

            NewRead_AddMDampResult_AllD = NewRead_AddMDampResult_Ar(C1 + 9).Split()
            NewRead_AddMDampResult_C2 = 0
            For NewRead_AddMDampResult_C3 = 0 To NewRead_AddMDampResult_AllD.Length - 1
                If Char.IsLetterOrDigit(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Or Char.IsPunctuation(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3)) Then
                    If (NewRead_AddMDampResult_C2 = 1) Then
                        AddMass(Bn, NewRead_AddMDampResult_C4, 6, 6) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                    End If
                    If (NewRead_AddMDampResult_C2 = 2) Then
                        Damping(Bn, NewRead_AddMDampResult_C4, 6, 6) = CDbl(NewRead_AddMDampResult_AllD(NewRead_AddMDampResult_C3))
                        Exit For
                    End If
                    NewRead_AddMDampResult_C2 += 1
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Writes one block per wave direction: a direction row, a header row, then one row per Wlength
    ''' entry with Drift_Fix and Drift_Free values. It calls Read_DriftResult itself, so both arrays
    ''' are refreshed from the file on every call.
    ''' </summary>
    Private Sub Output_Drift(ByVal Bn)

        Dim C3 As Integer
        Dim C1 As Integer
        Dim C2 As Integer
        Dim C4 As Integer
        Dim C5 As Integer

        ' Indices 1 to 7 receive the title words; index 0 is never set or written.
        Dim Read_DriftResult = New String(0 To 7) {}
        ' The local array shares the method's name, so Me. is needed to call the method rather
        ' than index the array.
        Me.Read_DriftResult(Bn, Read_DriftResult)

        C3 = 0
        ' C1 is the number of Wlength entries and C2 the number of directions; the values sit from
        ' index 1 onward.
        C1 = Wlength(0)
        C2 = WAng(0)

        For C4 = 1 To C2
            ' Stride is C1 + 3 rows: with 20 Wlength entries, direction 1 uses rows 1 to 22, row
            ' 23 stays empty, and direction 2 has its direction and header at rows 24 and 25 and
            ' data from row 26.
            C5 = 3 + ((C1 + 3) * (C4 - 1))
            Wsh.Cells(C5 - 2, 1) = "WaveDirection(deg)"
            Wsh.Cells(C5 - 2, 2) = WAng(C4)

            ' Titles are reordered to match the data columns: title 1 heads column 1, titles 2 and
            ' 3 head Drift_Fix 1 and 2, titles 5 and 6 head Drift_Free 1 and 2, and titles 4 and 7
            ' head Drift_Fix 3 and Drift_Free 3 in columns 6 and 7.
            Wsh.Cells(C5 - 1, 1) = Read_DriftResult(1)
            Wsh.Cells(C5 - 1, 2) = Read_DriftResult(2)
            Wsh.Cells(C5 - 1, 3) = Read_DriftResult(3)
            Wsh.Cells(C5 - 1, 4) = Read_DriftResult(5)
            Wsh.Cells(C5 - 1, 5) = Read_DriftResult(6)

            Wsh.Cells(C5 - 1, 6) = Read_DriftResult(4)
            Wsh.Cells(C5 - 1, 7) = Read_DriftResult(7)

            ' C3 is the sheet row; C3 - C5 + 1 turns it back into the Wlength index, 1 to C1.
            For C3 = C5 To C5 + C1 - 1
                Wsh.Cells(C3, 1) = Wlength(C3 - C5 + 1)
                Wsh.Cells(C3, 2) = Drift_Fix(Bn, C3 - C5 + 1, C4, 1)
                Wsh.Cells(C3, 3) = Drift_Fix(Bn, C3 - C5 + 1, C4, 2)
                Wsh.Cells(C3, 4) = Drift_Free(Bn, C3 - C5 + 1, C4, 1)
                Wsh.Cells(C3, 5) = Drift_Free(Bn, C3 - C5 + 1, C4, 2)
                Wsh.Cells(C3, 6) = Drift_Fix(Bn, C3 - C5 + 1, C4, 3)
                Wsh.Cells(C3, 7) = Drift_Free(Bn, C3 - C5 + 1, C4, 3)
            Next
        Next
    End Sub

    Private Sub Read_DriftResult(ByVal Bn, ByRef TableTitle)

        Dim NewRead_DriftResult As String
        Dim NewRead_DriftResult_Folder As String
        Dim NewRead_DriftResult_Sr As StreamReader
        Dim NewRead_DriftResult_Ar As String()

        Dim NewRead_DriftResult_C1 As Integer
        Dim NewRead_DriftResult_C2 As Integer
        Dim NewRead_DriftResult_C3 As Integer
        Dim NewRead_DriftResult_C5 As Integer
        Dim NewRead_DriftResult_AllD As String()

        Dim NewRead_DriftResult_number_w1 As Integer
        Dim NewRead_DriftResult_number_beta2 As Integer
        Dim NewRead_DriftResult_Skip As Integer

        Dim C1 As Integer
        Dim C2 As Integer
        Dim C3 As Integer
        Dim C4 As Integer
        Dim C5 As Integer

        ' Same folder scheme as the AddDamp file, with the file name DriftForce.
        NewRead_DriftResult_Folder = FolderAdd & "\Model_" & Bn & "\" & "DriftForce"

        'Reading the text file and storing into NewRead_DriftResult
        NewRead_DriftResult_Sr = New StreamReader(NewRead_DriftResult_Folder)
        NewRead_DriftResult = NewRead_DriftResult_Sr.ReadToEnd()
        NewRead_DriftResult_Sr.Close()

        NewRead_DriftResult_Ar = NewRead_DriftResult.Split(Chr(13))                       'Seperate result file by "Enter"

        NewRead_DriftResult_C1 = 0
        NewRead_DriftResult_AllD = NewRead_DriftResult_Ar(NewRead_DriftResult_C1).Split() 'Split each line into text and insert a null string for space.
        ' These shared counts, not the file, decide how many lines are read: WAng(0) blocks of
        ' Wlength(0) lines each.
        NewRead_DriftResult_number_w1 = Wlength(0)
        NewRead_DriftResult_number_beta2 = WAng(0)

        NewRead_DriftResult_C2 = 0

        'Read results for excel table title
        NewRead_DriftResult_AllD = NewRead_DriftResult_Ar(2).Split()
        ' Counted tokens 0 to 6 become titles 1 to 7, and scanning stops after the seventh; a line
        ' with fewer words leaves the remaining titles as they were.
        NewRead_DriftResult_C3 = 0
        For NewRead_DriftResult_C5 = 0 To NewRead_DriftResult_AllD.Length - 1
            If Char.IsLetterOrDigit(NewRead_DriftResult_AllD(NewRead_DriftResult_C5)) Or Char.IsPunctuation(NewRead_DriftResult_AllD(NewRead_DriftResult_C5)) Then

                If (NewRead_DriftResult_C3 = 0) Then
                    TableTitle(1) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                End If

                If (NewRead_DriftResult_C3 = 1) Then
                    TableTitle(2) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                End If

                If (NewRead_DriftResult_C3 = 2) Then
                    TableTitle(3) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                End If

                If (NewRead_DriftResult_C3 = 3) Then
                    TableTitle(4) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                End If
                If (NewRead_DriftResult_C3 = 4) Then
                    TableTitle(5) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                End If
                If (NewRead_DriftResult_C3 = 5) Then
                    TableTitle(6) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                End If
                If (NewRead_DriftResult_C3 = 6) Then
                    TableTitle(7) = NewRead_DriftResult_AllD(NewRead_DriftResult_C5)
                    Exit For
                End If
                NewRead_DriftResult_C3 += 1

            End If
        Next


        ' Here blocks run by direction, unlike the AddDamp file, where blocks run by Wlength
        ' entry.
        For C2 = 1 To NewRead_DriftResult_number_beta2
            NewRead_DriftResult_Skip = 3 + (NewRead_DriftResult_number_w1 + 3) * (C2 - 1)
            ' C1 counts Wlength indices 1 to Wlength(0) within the block, separately from the
            ' absolute line index C3.
            C1 = 0
            For C3 = NewRead_DriftResult_Skip To NewRead_DriftResult_Skip + NewRead_DriftResult_number_w1 - 1
                C1 += 1
                NewRead_DriftResult_AllD = NewRead_DriftResult_Ar(C3).Split()
                NewRead_DriftResult_C3 = 0
                For NewRead_DriftResult_C5 = 0 To NewRead_DriftResult_AllD.Length - 1
                    If Char.IsLetterOrDigit(NewRead_DriftResult_AllD(NewRead_DriftResult_C5)) Or Char.IsPunctuation(NewRead_DriftResult_AllD(NewRead_DriftResult_C5)) Then

                        ' Counted token 0 is skipped; tokens 1 to 3 go to Drift_Fix and 4 to 6 to
                        ' Drift_Free, after which the scan stops.
                        If (NewRead_DriftResult_C3 = 1) Then
                            Drift_Fix(Bn, C1, C2, 1) = CDbl(NewRead_DriftResult_AllD(NewRead_DriftResult_C5))
                        End If

                        If (NewRead_DriftResult_C3 = 2) Then
                            Drift_Fix(Bn, C1, C2, 2) = CDbl(NewRead_DriftResult_AllD(NewRead_DriftResult_C5))
                        End If
                        If (NewRead_DriftResult_C3 = 3) Then
                            Drift_Fix(Bn, C1, C2, 3) = CDbl(NewRead_DriftResult_AllD(NewRead_DriftResult_C5))
                        End If

                        If (NewRead_DriftResult_C3 = 4) Then
                            Drift_Free(Bn, C1, C2, 1) = CDbl(NewRead_DriftResult_AllD(NewRead_DriftResult_C5))
                        End If

                        If (NewRead_DriftResult_C3 = 5) Then
                            Drift_Free(Bn, C1, C2, 2) = CDbl(NewRead_DriftResult_AllD(NewRead_DriftResult_C5))
                        End If
                        If (NewRead_DriftResult_C3 = 6) Then
                            Drift_Free(Bn, C1, C2, 3) = CDbl(NewRead_DriftResult_AllD(NewRead_DriftResult_C5))
                            Exit For
                        End If
                        NewRead_DriftResult_C3 += 1

                    End If
                Next
            Next
        Next

    End Sub
    ''' <summary>
    ''' Writes FORAMP and FORPHA values for model Bn using the same block layout as Output_Drift: a
    ''' direction row, a header row of 13 titles, then one row per Wlength entry.
    ''' </summary>
    Private Sub Output_Force(ByVal Bn)

        Dim C3 As Integer
        Dim C1 As Integer
        Dim C2 As Integer
        Dim C4 As Integer
        Dim C5 As Integer
        Dim C6 As Integer

        ' Indices 1 to 13 are copied to the header row; index 0 is never written.
        Dim Read_ForceResult = New String(0 To 13) {}
        ' Me. is needed because the local array has the same name as the method.
        Me.Read_ForceResult(Bn, Read_ForceResult)

        C3 = 0
        C1 = Wlength(0)
        C2 = WAng(0)

        For C4 = 1 To C2
            ' This is the same stride as Output_Drift, so both tables line up row for row when the
            ' counts are the same.
            C5 = 3 + ((C1 + 3) * (C4 - 1))
            Wsh.Cells(C5 - 2, 1) = "WaveDirection(deg)"
            Wsh.Cells(C5 - 2, 2) = WAng(C4)

            ' Titles go to columns 1 to 13 in their stored order, with none of the reordering done
            ' in Output_Drift.
            For C6 = 1 To 13
                Wsh.Cells(C5 - 1, C6) = Read_ForceResult(C6)
            Next

            For C3 = C5 To C5 + C1 - 1
                Wsh.Cells(C3, 1) = Wlength(C3 - C5 + 1)
                ' Columns alternate FORAMP and FORPHA for last index 1 to 6: index k lands in
                ' columns 2k and 2k + 1, for example index 4 in columns 8 and 9.
                Wsh.Cells(C3, 2) = FORAMP(Bn, C3 - C5 + 1, C4, 1)
                Wsh.Cells(C3, 3) = FORPHA(Bn, C3 - C5 + 1, C4, 1)
                Wsh.Cells(C3, 4) = FORAMP(Bn, C3 - C5 + 1, C4, 2)
                Wsh.Cells(C3, 5) = FORPHA(Bn, C3 - C5 + 1, C4, 2)
                Wsh.Cells(C3, 6) = FORAMP(Bn, C3 - C5 + 1, C4, 3)
                Wsh.Cells(C3, 7) = FORPHA(Bn, C3 - C5 + 1, C4, 3)
                Wsh.Cells(C3, 8) = FORAMP(Bn, C3 - C5 + 1, C4, 4)
                Wsh.Cells(C3, 9) = FORPHA(Bn, C3 - C5 + 1, C4, 4)
                Wsh.Cells(C3, 10) = FORAMP(Bn, C3 - C5 + 1, C4, 5)
                Wsh.Cells(C3, 11) = FORPHA(Bn, C3 - C5 + 1, C4, 5)
                Wsh.Cells(C3, 12) = FORAMP(Bn, C3 - C5 + 1, C4, 6)
                Wsh.Cells(C3, 13) = FORPHA(Bn, C3 - C5 + 1, C4, 6)

            Next
        Next
    End Sub

End Class

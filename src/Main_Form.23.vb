' Writes the stored results for each model into a new Excel workbook, one file per model, through
' COM automation. Export_Executed_Result resizes the shared result arrays, starts Excel for each
' model, and counts and names the sheets. It points the shared Wsh field at each sheet and then
' calls that sheet's output routine. Output_HaskindNewman and Output_EnergyChk fill their sheets
' from those arrays, after a reader supplies column titles. Wsh must be set before each Output_
' call, because those routines write to it and take no sheet argument.
Imports System.Numerics
Imports System.Threading.Thread
Imports Microsoft.Office.Interop


Partial Public Class Main_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The loops below declare their own i and j, which shadow these fields inside those loops.
    ''' </summary>
    Dim i, j, m As Integer

    'define app and wbk as an Excel object 

    Private Sub Export_Executed_Result()
        ' The sizes are upper bounds, and the loops fill from index 1. ReDim without Preserve
        ' clears whatever an earlier run left in these arrays.
        ReDim MOTAMP(SetChk.Status(1), Wlength(0), WAng(0), 6), MOTPHA(SetChk.Status(1), Wlength(0), WAng(0), 6),
              FORAMP(SetChk.Status(1), Wlength(0), WAng(0), 6), FORPHA(SetChk.Status(1), Wlength(0), WAng(0), 6),
              Drift_Fix(SetChk.Status(1), Wlength(0), WAng(0), 3), Drift_Free(SetChk.Status(1), Wlength(0), WAng(0), 3)
        ReDim AddMass(SetChk.Status(1), Wlength(0), 6, 6), Damping(SetChk.Status(1), Wlength(0), 6, 6)
        ReDim Chk_Pres(SetChk.Status(1), Wlength(0), 6, 6), Chk_Ener(SetChk.Status(1), Wlength(0), 6, 6), Chk_Err(SetChk.Status(1), Wlength(0), 6, 6)
        ReDim HNR_Radia(SetChk.Status(1), Wlength(0), WAng(0), 6), HNR_WExi(SetChk.Status(1), Wlength(0), WAng(0), 6)

        ' The interaction arrays are created only when interaction is selected and there is more
        ' than one model.
        If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
            ReDim IntMotAmp(SetChk.Status(1), Wlength(0), WAng(0), 6), IntMotPhs(SetChk.Status(1), Wlength(0), WAng(0), 6)
        End If

        For Bn As Integer = 1 To SetChk.Status(1)
            Dim shcount As Integer = 0
            ' Each model has its own folder, so model 2 writes to Model_2\Result.xlsx under
            ' FolderAdd.
            Dim BFile As String = FolderAdd & "\Model_" & Bn & "\Result.xlsx"
            ' An earlier result is deleted first, so SaveAs below writes to a path where no file
            ' exists.
            If My.Computer.FileSystem.FileExists(BFile) Then
                My.Computer.FileSystem.DeleteFile(BFile)
            End If
            'Start Excel and get Application object. 
            App = CreateObject("Excel.Application")
            'Add new workbook object
            Wbk = App.Workbooks.Add()

            'Determine the total number of sheet 
            If Export_Motion.Checked = True Then
                ' The motion sheet, plus the interaction sheet when it applies, adds at most two
                ' to the count. The count can therefore not pass three here, and no sheet is
                ' added.
                shcount = shcount + 1
                If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
                    shcount = shcount + 1
                End If
            End If
            If Export_Force.Checked = True Then
                shcount = shcount + 1
                ' A new workbook is treated as having three sheets, so a sheet is added only once
                ' the count passes three. For example, force, drift and added mass alone give a
                ' count of 3 and add nothing.
                If shcount > 3 Then
                    App.Worksheets.Add()
                End If
            End If
            If Export_DirftForce.Checked = True Then
                shcount = shcount + 1
                If shcount > 3 Then
                    App.Worksheets.Add()
                End If
            End If
            If Export_AddMDamp.Checked = True Then
                shcount = shcount + 1
                If shcount > 3 Then
                    App.Worksheets.Add()
                End If
            End If
            If Export_AccChk.Checked = True Then
                ' The energy check writes two sheets, energy relation and Haskind-Newman, so it
                ' counts twice.
                shcount = shcount + 1
                If shcount > 3 Then
                    App.Worksheets.Add()
                End If
                shcount = shcount + 1
                If shcount > 3 Then
                    App.Worksheets.Add()
                End If
            End If

            ' The counter is reused as the sheet index, taken in the same order as the count
            ' above, so each checked export gets its own sheet.
            shcount = 0
            ' Save the sheet
            If Export_Motion.Checked = True Then
                shcount = shcount + 1
                ' Wsh is the shared sheet that the Output_ routines write into, so it must be set
                ' before each call.
                Wsh = Wbk.Worksheets(shcount)
                Dim shname As String = Wsh.Name
                ' The sheet is renamed by its current name through Workbooks(1). That is Wbk,
                ' since each model's Excel instance holds only this workbook.
                App.Workbooks(1).Worksheets(shname).Name = "MotionRAO"
                Output_Motion(Bn)
                If SetChk.Sel_Inter = 1 And SetChk.Status(1) > 1 Then
                    shcount = shcount + 1
                    Wsh = Wbk.Worksheets(shcount)
                    shname = Wsh.Name
                    App.Workbooks(1).Worksheets(shname).Name = "InteractionMotionRAO"
                    Output_InterMotion(Bn)
                End If
            End If
            If Export_Force.Checked = True Then
                shcount = shcount + 1
                Wsh = Wbk.Worksheets(shcount)
                Dim shname As String = Wsh.Name
                App.Workbooks(1).Worksheets(shname).Name = "ForceRAO"
                Output_Force(Bn)
            End If
            If Export_DirftForce.Checked = True Then
                shcount = shcount + 1
                Wsh = Wbk.Worksheets(shcount)
                Dim shname As String = Wsh.Name
                App.Workbooks(1).Worksheets(shname).Name = "DriftForce"
                Output_Drift(Bn)
            End If
            If Export_AddMDamp.Checked = True Then
                shcount = shcount + 1
                Wsh = Wbk.Worksheets(shcount)
                Dim shname As String = Wsh.Name
                App.Workbooks(1).Worksheets(shname).Name = "AddM_&_Damp"
                Output_AddMDamp2(Bn)
            End If
            If Export_AccChk.Checked = True Then
                shcount = shcount + 1
                Wsh = Wbk.Worksheets(shcount)
                Dim shname As String = Wsh.Name
                App.Workbooks(1).Worksheets(shname).Name = "Enerygy_Relation"
                Output_EnergyChk(Bn)

                shcount = shcount + 1
                Wsh = Wbk.Worksheets(shcount)
                shname = Wsh.Name
                App.Workbooks(1).Worksheets(shname).Name = "HaskindNewman"
                Output_HaskindNewman(Bn)
            End If

            'Save the Workbook and quit the Application.
            Wbk.SaveAs(BFile)

            ' Excel is quit before the COM references are released, so no background Excel process
            ' outlives the model's loop pass.
            App.Quit()
            releaseObject(App)
            releaseObject(Wbk)

            App = Nothing

        Next

    End Sub

    'release the application and workbook
    Private Sub releaseObject(ByVal obj As Object)
        Try
            ' ReleaseComObject drops this runtime's reference to the COM object. The forced
            ' collection in Finally then clears any wrappers left over.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Fills HNR_Radia and HNR_WExi for model Bn from its HaskindNewman file, and TableTitle(1..6)
    ''' from its title line.
    ''' </summary>
    Private Sub Read_HaskindNewmanResult(ByVal Bn, ByRef TableTitle)
        ' The file path is built from the model number, in the same folder layout as the result
        ' workbook.
        Read_HaskindNewmanFile(FolderAdd & "\Model_" & Bn & "\HaskindNewman", Bn, Wlength(0), WAng(0), HNR_Radia, HNR_WExi, TableTitle)
    End Sub

    'Output Haskind and Newmanm theory result
    Private Sub Output_HaskindNewman(ByVal Bn)

        Dim Appnd, StrRNG() As String
        ' The array has bounds 0 to 6. The reader fills the titles, and entries 1 and 3 to 6
        ' become the column headings below.
        ReDim StrRNG(6)
        Read_HaskindNewmanResult(Bn, StrRNG)

        Dim ColNum, RowNum, wlenum, wangnum, TOnum As Integer
        ' TOnum is the number of wave length and direction pairs, though the loop below counts
        ' them itself.
        wlenum = Wlength(0) : wangnum = WAng(0) : TOnum = wlenum * wangnum

        Dim count As Integer
        ' There are six data rows per block, one per mode from 1 to 6.
        count = 7 - 1
        For i As Integer = 1 To wlenum
            For j As Integer = 1 To wangnum
                ' Each block spans count + 3 = 9 rows: a header row, a title row, six data rows
                ' and one blank row. With two directions, i=1 and j=2 gives RowNum = 3 + 9*1 = 12,
                ' so the header is on row 10 and the data on rows 12 to 17.
                RowNum = 3 + (count + 3) * (wangnum * (i - 1) + j - 1)
                'Header
                Wsh.Cells(RowNum - 2, 1) = "WaveLength(m)"
                Wsh.Cells(RowNum - 2, 2) = Wlength(i)
                Wsh.Cells(RowNum - 2, 4) = "WaveDirection(deg)"
                Wsh.Cells(RowNum - 2, 5) = WAng(j)
                Wsh.Cells(RowNum - 1, 1) = StrRNG(1)
                Wsh.Cells(RowNum - 1, 2) = StrRNG(3)
                Wsh.Cells(RowNum - 1, 3) = StrRNG(4)
                Wsh.Cells(RowNum - 1, 4) = StrRNG(5)
                Wsh.Cells(RowNum - 1, 5) = StrRNG(6)
                ' Data
                For k As Integer = RowNum To RowNum + count - 1
                    ' ColNum runs from 1 to 6 and serves both as the printed mode number and as
                    ' the last array index.
                    ColNum = k - RowNum + 1
                    Wsh.Cells(k, 1) = ColNum
                    ' Complex values are split into real and imaginary columns, radiation in
                    ' columns 2 and 3 and wave exciting in columns 4 and 5.
                    Wsh.Cells(k, 2) = HNR_Radia(Bn, i, j, ColNum).Real
                    Wsh.Cells(k, 3) = HNR_Radia(Bn, i, j, ColNum).Imaginary
                    Wsh.Cells(k, 4) = HNR_WExi(Bn, i, j, ColNum).Real
                    Wsh.Cells(k, 5) = HNR_WExi(Bn, i, j, ColNum).Imaginary

                Next k

            Next j
        Next i

    End Sub

    'Output Energy Checking Values
    Private Sub Output_EnergyChk(ByVal Bn)

        Dim Appnd, StrRNG() As String
        ' Entries 1 to 3 of the title array filled by Read_EnergyResult head columns 2 to 4.
        ReDim StrRNG(3)
        Read_EnergyResult(Bn, StrRNG)

        Dim ColNum, RowNum, count As Integer
        ColNum = 0
        ' The block has 12 data rows, from offset 0 to 11, with blank rows at offsets 4 and 9
        ' between the groups of mode pairs.
        count = 7 + 5

        Dim iwl, numWl As Integer
        numWl = Wlength(0)
        For i As Integer = 1 To numWl                   ' Write wave length
            ' Each wave length block is 15 rows long. For i=1, RowNum=3, so the header is on row
            ' 1, the titles on row 2 and the data on rows 3 to 14. Row 15 is blank, and i=2 starts
            ' at RowNum 18 with its header on row 16.
            RowNum = 3 + (count + 3) * (i - 1)
            Wsh.Cells(RowNum - 2, 1) = "WaveLength(m)"
            Wsh.Cells(RowNum - 2, 2) = Wlength(i)

            Wsh.Cells(RowNum - 1, 1) = "(i,j)"
            For j As Integer = 1 To 3
                Wsh.Cells(RowNum - 1, j + 1) = StrRNG(j)
            Next

            'data
            ' (1,1)
            Wsh.Cells(RowNum, 1) = "(1,1)"
            ' Each row shows the pressure, energy and error values for one mode pair, in columns
            ' 2, 3 and 4.
            Wsh.Cells(RowNum, 2) = Chk_Pres(Bn, i, 1, 1) : Wsh.Cells(RowNum, 3) = Chk_Ener(Bn, i, 1, 1) : Wsh.Cells(RowNum, 4) = Chk_Err(Bn, i, 1, 1)
            ' (1,5)
            Wsh.Cells(RowNum + 1, 1) = "(1,5)"
            Wsh.Cells(RowNum + 1, 2) = Chk_Pres(Bn, i, 1, 5) : Wsh.Cells(RowNum + 1, 3) = Chk_Ener(Bn, i, 1, 5) : Wsh.Cells(RowNum + 1, 4) = Chk_Err(Bn, i, 1, 5)
            ' (5,1)
            Wsh.Cells(RowNum + 2, 1) = "(5,1)"
            Wsh.Cells(RowNum + 2, 2) = Chk_Pres(Bn, i, 5, 1) : Wsh.Cells(RowNum + 2, 3) = Chk_Ener(Bn, i, 5, 1) : Wsh.Cells(RowNum + 2, 4) = Chk_Err(Bn, i, 5, 1)
            ' (5,5)
            Wsh.Cells(RowNum + 3, 1) = "(5,5)"
            Wsh.Cells(RowNum + 3, 2) = Chk_Pres(Bn, i, 5, 5) : Wsh.Cells(RowNum + 3, 3) = Chk_Ener(Bn, i, 5, 5) : Wsh.Cells(RowNum + 3, 4) = Chk_Err(Bn, i, 5, 5)
            ' (2,2)
            Wsh.Cells(RowNum + 5, 1) = "(2,2)"
            Wsh.Cells(RowNum + 5, 2) = Chk_Pres(Bn, i, 2, 2) : Wsh.Cells(RowNum + 5, 3) = Chk_Ener(Bn, i, 2, 2) : Wsh.Cells(RowNum + 5, 4) = Chk_Err(Bn, i, 2, 2)
            ' (2,4)
            Wsh.Cells(RowNum + 6, 1) = "(2,4)"
            Wsh.Cells(RowNum + 6, 2) = Chk_Pres(Bn, i, 2, 4) : Wsh.Cells(RowNum + 6, 3) = Chk_Ener(Bn, i, 2, 4) : Wsh.Cells(RowNum + 6, 4) = Chk_Err(Bn, i, 2, 4)
            ' (4,2)
            Wsh.Cells(RowNum + 7, 1) = "(4,2)"
            Wsh.Cells(RowNum + 7, 2) = Chk_Pres(Bn, i, 4, 2) : Wsh.Cells(RowNum + 7, 3) = Chk_Ener(Bn, i, 4, 2) : Wsh.Cells(RowNum + 7, 4) = Chk_Err(Bn, i, 4, 2)
            ' (4,4)
            Wsh.Cells(RowNum + 8, 1) = "(4,4)"
            Wsh.Cells(RowNum + 8, 2) = Chk_Pres(Bn, i, 4, 4) : Wsh.Cells(RowNum + 8, 3) = Chk_Ener(Bn, i, 4, 4) : Wsh.Cells(RowNum + 8, 4) = Chk_Err(Bn, i, 4, 4)
            ' (3,3)
            Wsh.Cells(RowNum + 10, 1) = "(3,3)"
            Wsh.Cells(RowNum + 10, 2) = Chk_Pres(Bn, i, 3, 3) : Wsh.Cells(RowNum + 10, 3) = Chk_Ener(Bn, i, 3, 3) : Wsh.Cells(RowNum + 10, 4) = Chk_Err(Bn, i, 3, 3)
            ' (6,6)
            Wsh.Cells(RowNum + 11, 1) = "(6,6)"
            Wsh.Cells(RowNum + 11, 2) = Chk_Pres(Bn, i, 6, 6) : Wsh.Cells(RowNum + 11, 3) = Chk_Ener(Bn, i, 6, 6) : Wsh.Cells(RowNum + 11, 4) = Chk_Err(Bn, i, 6, 6)
        Next i

    End Sub

End Class

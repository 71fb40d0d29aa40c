' Prunes and renormalizes a panel mesh held in form-level arrays, and fills two path text boxes
' from a dialog. ProcessCoor2 snaps near-zero Y and Z coordinates to zero and keeps only panels
' lying at or below those planes. It then gathers their vertex numbers, sorts them and removes
' duplicates with CheckRepeated, and rebuilds XQ/YQ/ZQ from only the vertices still used. Finally
' it sets LEN and BRD from the extents, scales the coordinates by LEN and renumbers the
' connectivity in L. Element 0 of XP, XQ and Panel_Row holds the count, and data starts at index
' 1.
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes repeats from the first Lgt entries (1-based) of an array whose equal values sit next
    ''' to each other, and returns the new count in Lgt. Each removal shifts later entries left and
    ''' restarts the scan. Example: {2,2,3} with Lgt 3 becomes {2,3,3}, P drops to 2, the rescan
    ''' finds no pair, and Lgt becomes 2.
    ''' </summary>
    Private Sub CheckRepeated(ByRef Lgt, ByRef SortArry)
        Dim P As Integer = Lgt
        Dim i, j As Integer
start:
        For i = 1 To P - 1
            If SortArry(i) = SortArry(i + 1) Then
                ' When the pair is the last two entries, lowering the count alone drops the
                ' repeat.
                If (i + 1) < P Then
                    For j = i + 1 To P - 1
                        SortArry(j) = SortArry(j + 1)
                    Next
                End If
                P = P - 1
                GoTo start
            End If
        Next
        Lgt = P
    End Sub
    Private Sub ProcessCoor2()
        Dim i, II, LL, Number, TS, k_max, temp, j, maxx, minx, maxy, miny, TT, K As Integer
        Dim Signal, ReCal As Integer

        TS = XP(0)
        Dim Panel_Row(TS, 4), PanelNo(), Counter As Integer

        Signal = 1

        ' Remove the Vertices Touching Water Surface

        Dim No_Coor As Integer = XQ(0)
        Dim XA(No_Coor), YA(No_Coor), ZA(No_Coor) As Double

        For i = 1 To No_Coor
            ' Values inside these bands count as lying on the zero plane, which the panel filter
            ' below tests for.
            If YQ(i) > -0.5 And YQ(i) < 5 Then YQ(i) = 0
            If ZQ(i) > 0 And ZQ(i) < 1 Then ZQ(i) = 0
        Next

        ' Keeps the old coordinates by old vertex number, because XQ/YQ/ZQ are reallocated before
        ' they are copied back.
        For i = 1 To No_Coor
            XA(i) = XQ(i)
            YA(i) = YQ(i)
            ZA(i) = ZQ(i)
        Next

        XA(0) = No_Coor

        Counter = 0
        Number = 0
        TS = XP(0)

        ' Remove the Panels Including the Above Defined Points

        For i = 1 To TS
            Signal = 1
            Counter = 0
            For j = 1 To 4

                If YQ(L(i, j)) > 0 Then Signal = -1
                If YQ(L(i, j)) = 0 Then Counter = Counter + 1
                If ZQ(L(i, j)) > 0 Then Signal = -1

            Next
            ' Keeps a panel only if no vertex has positive Y or Z and its four vertices are not
            ' all at Y=0, so panels lying flat in that plane are dropped.
            If Signal = 1 And Not Counter = 4 Then
                Number = Number + 1
                Panel_Row(Number, 1) = L(i, 1)
                Panel_Row(Number, 2) = L(i, 2)
                Panel_Row(Number, 3) = L(i, 3)
                Panel_Row(Number, 4) = L(i, 4)
            End If
        Next

        Panel_Row(0, 0) = Number

        ' Sort and reassigning the panels elements as per the assending order

        ReDim PanelNo(Number * 4)
        k_max = Number * 4
        LL = Panel_Row(0, 0)
        For II = 1 To LL
            For i = 1 To 4
                TT = i + 4 * (II - 1)
                PanelNo(TT) = Panel_Row(II, i)
            Next
        Next

        BubbleSort(k_max, PanelNo)

        CheckRepeated(k_max, PanelNo)

        ' ReDim without Preserve clears these shared arrays, and only XQ/YQ/ZQ, XP(0) and L are
        ' refilled here.
        ReDim XP(Number)
        ReDim YP(Number)
        ReDim ZP(Number)

        Dim NewNo_Coor As Integer = k_max
        ReDim XQ(NewNo_Coor), YQ(NewNo_Coor), ZQ(NewNo_Coor)
        ReDim DS(Number)
        ReDim VNDS(6, Number)
        ReDim L(Number, 4)

        XQ(0) = NewNo_Coor


        For j = 1 To NewNo_Coor
            XQ(j) = XA(PanelNo(j))
            YQ(j) = YA(PanelNo(j))
            ZQ(j) = ZA(PanelNo(j))
        Next

        Dim Y_Max, Y_Min As Double

        Y_Max = 0
        Y_Min = 0

        ' The extremes start at 0, so LEN is measured from the origin: X from 2 to 7 gives 7,
        ' while X from -3 to 7 gives 10.
        For j = 1 To NewNo_Coor
            If Y_Max < XQ(j) Then Y_Max = XQ(j)

            If Y_Min > XQ(j) Then Y_Min = XQ(j)
        Next
        LEN = Y_Max + Math.Abs(Y_Min)

        Y_Max = 0
        Y_Min = 0

        For j = 1 To NewNo_Coor
            If Y_Max < YQ(j) Then Y_Max = YQ(j)

            If Y_Min > YQ(j) Then Y_Min = YQ(j)
        Next
        BRD = Y_Max + Math.Abs(Y_Min)
        BRD = BRD * 2


        ' Scaling by LEN turns an X span of 10 into 1, and Y and Z also change sign.
        For i = 1 To NewNo_Coor
            XQ(i) = XQ(i) / LEN
            YQ(i) = YQ(i) / LEN * -1
            ZQ(i) = ZQ(i) / LEN * -1
        Next

        XP(0) = Number


        ' A linear search maps each old vertex number to its position in PanelNo, which gives L
        ' the new numbering.
        For i = 1 To Number
            For K = 1 To 4
                For j = 1 To NewNo_Coor
                    If Panel_Row(i, K) = PanelNo(j) Then
                        L(i, K) = j
                        Exit For
                    End If

                Next
            Next
        Next
    End Sub
    Private Sub Ship_OffFile_Btn_Click(sender As System.Object, e As System.EventArgs) Handles Ship_OffFile_Btn.Click
        ' The path is copied only on OK, so cancelling keeps the current text.
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Ship_OffSFile.Text = FolderBrowserDialog1.FileName
        End If
    End Sub
    Private Sub Ship_PanelFile_Btn_Click(sender As System.Object, e As System.EventArgs) Handles Ship_PanelFile_Btn.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Ship_PanelFile.Text = FolderBrowserDialog1.FileName
        End If
    End Sub

End Class

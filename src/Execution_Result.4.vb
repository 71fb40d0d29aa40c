' Fills a results ListView and paints line graphs onto PictureBox_Graph, working from shared
' variables declared outside these methods. Wlength(0) holds the point count, and X_Axis, Y_Axis,
' Phase and Y_Array hold values indexed from 1. Y_Max, Y_Min, Graph_Name and Graph_Axis drive the
' scaling and captions. Header_ListView builds the columns, and Show_Result then adds one row per
' point whose cells line up with those columns. DrawGraph_1 plots Y_Axis, and DrawGraph_2 plots
' two chosen Y_Array series on one shared scale; each replaces and disposes the previous image,
' while TextNumber picks a single character out of a string.
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    '******************************************************************************************************************
    '   Based on Wlength(0), the X division is calculated and graphed by Drawgraph_1, Drawgraph_2 Sub at regular intervals.
    '******************************************************************************************************************
    '----------------------------------------------------------------------------Graph Global Variable Definition ---------------------------------------------------------
    '----------------------------------------------------------------------------List View Global Variables---------------------------------------------------------------
    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Header_ListView(ByVal View0, ByVal Ndata)
        ' Ndata is the highest column index, so Ndata + 1 columns result. It must be at least 1,
        ' because index 1 is written below regardless and ReDim Headers(0) would leave no slot for
        ' it.
        Dim i As Object, j As Integer
        '   Ndata : Total
        ReDim Headers(Ndata) : ReDim TagName(Ndata) : ReDim TagPosition(Ndata) : ReDim TagWidth(Ndata)
        ' Column 0 is a narrow 50-pixel row-number column, and every column, including this one,
        ' is tagged "string".
        Headers(0) = "No" : TagWidth(0) = 50 : TagPosition(0) = HorizontalAlignment.Left : TagName(0) = "string"

        Headers(1) = ListName(1) : TagWidth(1) = 200 : TagPosition(1) = HorizontalAlignment.Left : TagName(1) = "string"

        ' When Ndata is 1 this loop runs zero times, and the view gets only "No" plus ListName(1).
        For i = 2 To Ndata
            Headers(i) = ListName(i) : TagWidth(i) = 200 : TagPosition(i) = HorizontalAlignment.Left : TagName(i) = "string"
        Next

        ' View0 is untyped, so its members are resolved at run time; it has to be a control that
        ' exposes View and Columns.
        With View0
            .View = View.Details
            ' Add Header name
            For j = 0 To (Ndata)
                ' Columns are appended to whatever the view already holds, and nothing here clears
                ' them. The Tag set through Columns(j) lands on the new column only when the view
                ' started with no columns.
                .Columns.Add(Headers(j), TagWidth(j), TagPosition(j))
                .Columns(j).Tag = TagName(j)
            Next
        End With

    End Sub
    ''' <summary>
    ''' Adds one row per point, from 1 to Wlength(0). The row text is the point number, and the
    ''' sub-items follow in column order. With DyNum = 3, for example, each row gets X_Axis(i), then
    ''' Y_Array(1,i), Y_Array(2,i) and Y_Array(3,i), which makes five cells.
    ''' </summary>
    Private Sub Show_Result(ByVal DyNum)
        '   DyNum is the selected Dy number
        '   ListName: listing of selected data in Treeview
        '   Y_Array: the value of the selected number 
        '   DyNum = 1 : wavelength, X_Axis, Y_Axis
        '   DyNum = 2 : wavelength, X_Axis, Y_Axis, Phase
        '   otherwise : wavelength, X_Axis, Y_Array(1 To DyNum)
        Dim i As Double, j As Object
        If DyNum = 1 Then
            For i = 1 To Wlength(0)
                objLI = ListView1.Items.Add(i)
                objLI.SubItems.Add(X_Axis(i))
                objLI.SubItems.Add(Y_Axis(i))
            Next
        ElseIf DyNum = 2 Then
            For i = 1 To Wlength(0)
                objLI = ListView1.Items.Add(i)
                objLI.SubItems.Add(X_Axis(i))
                objLI.SubItems.Add(Y_Axis(i))
                objLI.SubItems.Add(Phase(i))
            Next
        Else
            ' Any other DyNum lands here, including 0 or a negative value; then For j = 1 To DyNum
            ' adds nothing, and the row holds only the number and X.
            For i = 1 To Wlength(0)
                objLI = ListView1.Items.Add(i)
                objLI.SubItems.Add(X_Axis(i))
                For j = 1 To DyNum
                    ' Y_Array is indexed by series first and point second.
                    objLI.SubItems.Add(Y_Array(j, i))
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Renders Y_Axis against X_Axis into a fresh bitmap the size of PictureBox_Graph, with CtrLine
    ''' as the Y value placed on the middle gridline.
    ''' </summary>
    Private Sub DrawGraph_1(ByVal CtrLine)
        ' draw a graph to show Y data
        Dim OldImage As Image = PictureBox_Graph.Image
        ' The old image is detached and disposed before the empty-data check, so with no points
        ' the box ends up blank rather than showing a stale graph.
        PictureBox_Graph.Image = Nothing
        If OldImage IsNot Nothing Then OldImage.Dispose()
        If CInt(Wlength(0)) = 0 Then Exit Sub

        Dim objBitmap As Bitmap
        Dim objGraphic As Graphics
        Dim Max_Y, Ratio_X, Min_X, Min_Y, Ctr_Y As Double
        Dim PrtPoint, YP As Integer
        Dim XR, YR As Single
        Dim X1, X2, Y1, Y2 As Single

        Ctr_Y = CtrLine
        ' Bitmap requires a positive width and height, so the picture box must not be collapsed to
        ' zero size when this runs.
        objBitmap = New Bitmap(PictureBox_Graph.Width, PictureBox_Graph.Height, Imaging.PixelFormat.Format32bppPArgb)
        objBitmap.MakeTransparent()
        objGraphic = Graphics.FromImage(objBitmap)

        ' SourceCopy makes each drawn pixel replace the bitmap's pixel instead of blending with
        ' it.
        objGraphic.CompositingMode = CompositingMode.SourceCopy
        objGraphic.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        objGraphic.CompositingQuality = CompositingQuality.HighQuality

        Dim Mypen As New Pen(New SolidBrush(Color.Blue), 2)
        Dim Mybrush As New SolidBrush(Color.Gray)
        ' Ratio_X takes the last stored wavelength, Wlength(Wlength(0)), so the X axis spans 0 to
        ' that value, while the points themselves are placed by X_Axis.
        Max_Y = Y_Max : Ratio_X = Wlength(Wlength(0)) : Min_Y = Y_Min : Min_X = 0
        ' The Y range is made symmetric about Ctr_Y using the larger magnitude. For example, Y_Max
        ' 3 and Y_Min -5 give Max_Y 5, so the labels run from Ctr_Y + 5 down to Ctr_Y - 5.
        If Abs(Max_Y) < Abs(Min_Y) Then
            Max_Y = Abs(Min_Y)
        Else
            Max_Y = Abs(Max_Y)
        End If
        ' Keeps the pixels-per-unit division further down finite when every value is zero.
        If Max_Y = 0 Then Max_Y = 1
        Ratio_X = Ratio_X - Min_X                                                           ' Range of x from its origin

        ' The plot box has its left edge at 40, a width of Width - 300, its top at 40 and a height
        ' of Height - 80. That leaves 260 pixels on the right for the legend and 40 below for tick
        ' labels; a 900 by 480 box gives XR 600 and YR 400.
        XR = PictureBox_Graph.Width - 300                                                   ' X is assigned to the width of the picturebox and creates a space on both sides 
        YR = PictureBox_Graph.Height - 80                                                   ' Y is assigned to the height of the picturebox and creates a space on both sides
        Mybrush = New SolidBrush(Color.Gray)
        Dim MypenGray As New Pen(New SolidBrush(Color.Gray))

        '-------- Draw Graph Name ----------------------------------------------------------------------------------------------------
        PrtPoint = XR / 2.5                                                                 ' Name shows at the center
        YP = 20
        objGraphic.DrawString(Graph_Name, New Font("Arial", 8, FontStyle.Bold), Brushes.Black, PrtPoint, YP)

        '-------- Draw Y Axis Name ---------------------------------------------------------------------------------------------------
        PrtPoint = 5                                                                        ' Y Axis name 5 pixels from the left
        YP = (PictureBox_Graph.Height / 3) * 2                                              ' 2/3 of the height down
        objGraphic.TranslateTransform(PrtPoint, YP)                                         ' moved to the new origin
        objGraphic.RotateTransform(270)                                                     ' Rotate 270 degrees
        objGraphic.DrawString(Graph_Axis, New Font("Arial", 8), Brushes.Black, 0, 0)        ' show Y name 
        ' Without this reset, every later string and line would also be drawn rotated about the
        ' Y-label origin.
        objGraphic.ResetTransform()                                                         ' initialize coordinate origin

        '-------- Draw X Axis Name ---------------------------------------------------------------------------------------------------
        PrtPoint = XR / 2                                                                   ' X Axis name at the center
        YP = PictureBox_Graph.Height - 20                                                   ' 20 pixels above the bottom
        objGraphic.DrawString("Wavelength, λ (m)", New Font("Arial", 8, FontStyle.Bold), Brushes.Black, PrtPoint, YP)

        '-------- Draw Y Axis Data -----------------------------------------------------------------------------------------------
        PrtPoint = 40 : YP = 40                                                             ' 40 pixel space 
        ' Five horizontal gridlines split the plot height into quarters, each labelled with its
        ' value. With YR 400 they sit at y 40, 140, 240, 340 and 440, labelled Ctr_Y + Max_Y,
        ' Ctr_Y + Max_Y/2, Ctr_Y, Ctr_Y - Max_Y/2 and Ctr_Y - Max_Y.
        objGraphic.DrawString(Format((Max_Y + Ctr_Y), "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = 40 : X2 = 40 + XR : Y2 = 40                                          ' above and 40 pixel further
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)


        PrtPoint = 40 : YP = YR / 4 + 40
        objGraphic.DrawString(Format((Max_Y / 2 + Ctr_Y), "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = 40 : YP = (YR / 2 + 40)
        ' The middle label shows both the X origin and the centre value, since this line is the
        ' zero point of the plot.
        objGraphic.DrawString(Format(Min_X, "##0.00") & " , " & Format(Ctr_Y, "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = 40 : YP = (YR / 4 * 3 + 40)
        objGraphic.DrawString(Format(Max_Y / 2 * -1 + Ctr_Y, "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = 40 : YP = (YR + 40)
        objGraphic.DrawString(Format(Max_Y * -1 + Ctr_Y, "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        '-------- Draw X Axis Data -----------------------------------------------------------------------------------------------
        X1 = 40 : Y1 = YR + 40 : X2 = 40 : Y2 = 40
        ' The left axis runs from the bottom of the plot box up to its top edge.
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)


        ' Vertical gridlines sit at quarters of the plot width, labelled with quarters of Ratio_X.
        ' For example, XR 600 and Ratio_X 2 give lines at x 190, 340, 490 and 640, labelled 0.50,
        ' 1.00, 1.50 and 2.00.
        PrtPoint = (XR / 4 + 40) : YP = (YR + 40)
        objGraphic.DrawString(Format((Ratio_X / 4 + Min_X), "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = 40 : X2 = PrtPoint : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = (XR / 2 + 40) : YP = (YR + 40)
        objGraphic.DrawString(Format((Ratio_X / 2 + Min_X), "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = 40 : X2 = PrtPoint : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = (XR / 4 * 3 + 40) : YP = (YR + 40)
        objGraphic.DrawString(Format((Ratio_X / 4 * 3 + Min_X), "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = YP : X2 = PrtPoint : Y2 = 40
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = (XR + 40) : YP = YR + 40
        objGraphic.DrawString(Format(Ratio_X + Min_X, "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = YP : X2 = PrtPoint : Y2 = 40
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        '-------- Draw Graph && X and Y Axis -------------------------------------------------------------------------------------
        XR = (PictureBox_Graph.Width - 300) / Ratio_X
        ' XR and YR now become pixels per data unit instead of box sizes; for example, 600 / 2
        ' gives 300 per X unit and 400 / (2 × 5) gives 40 per Y unit. Height / 2 equals the middle
        ' gridline YR / 2 + 40, so Ctr_Y lands on it and Ctr_Y + Max_Y lands on y 40.
        YR = (PictureBox_Graph.Height - 80) / (Max_Y * 2)
        ' Each pass draws the segment from point PrtPoint - 1 to PrtPoint, with PrtPoint reused as
        ' the loop index. A single point therefore draws nothing.
        For PrtPoint = 2 To Wlength(0)
            X1 = XR * (X_Axis(PrtPoint - 1) - Min_X) + 40
            Y1 = PictureBox_Graph.Height / 2 - YR * (Y_Axis(PrtPoint - 1) - Ctr_Y)
            X2 = XR * (X_Axis(PrtPoint) - Min_X) + 40
            Y2 = PictureBox_Graph.Height / 2 - YR * (Y_Axis(PrtPoint) - Ctr_Y)
            objGraphic.DrawLine(Mypen, X1, Y1, X2, Y2)
        Next

        ' The legend caption starts 150 pixels from the right edge, with a 90-pixel sample line
        ' from Width - 250 to Width - 160, 10 pixels below the caption's top.
        PrtPoint = PictureBox_Graph.Width - 150 : YP = PictureBox_Graph.Height / 2
        '************************************ Selected each lable ***************************************************
        objGraphic.DrawString(Graph_Axis, New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint - 100 : Y1 = YP + 10
        X2 = PrtPoint - 10 : Y2 = YP + 10
        objGraphic.DrawLine(Mypen, X1, Y1, X2, Y2)

        ' Only the drawing helpers are disposed here. The bitmap stays alive as the box's image,
        ' and the next draw call disposes it as OldImage.
        objGraphic.Dispose() : Mypen.Dispose() : MypenGray.Dispose() : Mybrush.Dispose()
        PictureBox_Graph.Image = objBitmap                         ' Draw
        PictureBox_Graph.BackgroundImage = Nothing
    End Sub
    ''' <summary>
    ''' Uses the same layout and scaling as DrawGraph_1 but plots two Y_Array series, chosen by
    ''' Y_AxisNum(1) and Y_AxisNum(2). Both share one Y scale taken from Y_Max and Y_Min, so those
    ''' values have to span both series for the lines to stay inside the box.
    ''' </summary>
    Private Sub DrawGraph_2(ByVal CtrLine)
        ' draw a graph to show two Y data
        Dim OldImage As Image = PictureBox_Graph.Image
        PictureBox_Graph.Image = Nothing
        If OldImage IsNot Nothing Then OldImage.Dispose()
        ' As in DrawGraph_1, the previous image is already gone at this point, so zero points
        ' leave the box empty.
        If CInt(Wlength(0)) = 0 Then Exit Sub

        Dim objBitmap As Bitmap
        Dim objGraphic As Graphics
        Dim Max_Y, Ratio_X, Min_X, Min_Y, Ctr_Y As Double
        Dim PrtPoint, YP As Integer
        Dim XR, YR As Single
        Dim X1, X2, Y1, Y2 As Single

        Ctr_Y = CtrLine
        objBitmap = New Bitmap(PictureBox_Graph.Width, PictureBox_Graph.Height, Imaging.PixelFormat.Format32bppPArgb)
        objBitmap.MakeTransparent()
        objGraphic = Graphics.FromImage(objBitmap)

        objGraphic.CompositingMode = CompositingMode.SourceCopy
        objGraphic.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        objGraphic.CompositingQuality = CompositingQuality.HighQuality

        Dim Mypen As New Pen(New SolidBrush(Color.Blue), 2)
        Dim MypenRed As New Pen(New SolidBrush(Color.Red), 2)
        ' Dash lengths scale with the pen width, so 10, 10 with a width of 2 gives 20-pixel dashes
        ' and 20-pixel gaps.
        Dim penStyle() As Single = {10, 10}
        MypenRed.DashPattern = penStyle
        Dim Mybrush As New SolidBrush(Color.Gray)
        ' Uses the same symmetric range rule as DrawGraph_1: the larger of the magnitudes of Y_Max
        ' and Y_Min, replaced by 1 when it is zero.
        Max_Y = Y_Max : Ratio_X = Wlength(Wlength(0)) : Min_Y = Y_Min : Min_X = 0
        If Abs(Max_Y) < Abs(Min_Y) Then
            Max_Y = Abs(Min_Y)
        Else
            Max_Y = Abs(Max_Y)
        End If
        If Max_Y = 0 Then Max_Y = 1
        Ratio_X = Ratio_X - Min_X                                                           ' Range of x from its origin

        XR = PictureBox_Graph.Width - 300                                                   ' X is assigned to the width of the picturebox and creates a space on both sides 
        YR = PictureBox_Graph.Height - 80                                                   ' Y is assigned to the height of the picturebox and creates a space on both sides
        Mybrush = New SolidBrush(Color.Gray)
        Dim MypenGray As New Pen(New SolidBrush(Color.Gray))

        '-------- Draw Graph Name ----------------------------------------------------------------------------------------------------
        PrtPoint = XR / 2.5                                                                 ' Name shows at the center
        YP = 20
        objGraphic.DrawString(Graph_Name, New Font("Arial", 8, FontStyle.Bold), Brushes.Black, PrtPoint, YP)

        '-------- Draw Y Axis Name ---------------------------------------------------------------------------------------------------
        PrtPoint = 5                                                                        ' Y Axis name 5 pixels from the left
        YP = (PictureBox_Graph.Height / 3) * 2                                              ' 2/3 of the height down
        objGraphic.TranslateTransform(PrtPoint, YP)                                         ' moved to the new origin
        objGraphic.RotateTransform(270)                                                     ' Rotate 270 degrees
        objGraphic.DrawString(Graph_Axis, New Font("Arial", 8), Brushes.Black, 0, 0)        ' show Y name 
        objGraphic.ResetTransform()                                                         ' initialize coordinate origin

        '-------- Draw X Axis Name ---------------------------------------------------------------------------------------------------
        PrtPoint = XR / 2                                                                   ' X Axis name at the center
        YP = PictureBox_Graph.Height - 20                                                   ' 20 pixels above the bottom
        objGraphic.DrawString("Wavelength, λ (m)", New Font("Arial", 8, FontStyle.Bold), Brushes.Black, PrtPoint, YP)

        '-------- Draw Y Axis Data -----------------------------------------------------------------------------------------------
        PrtPoint = 40 : YP = 40                                                             ' 40 pixel space 
        objGraphic.DrawString(Format((Max_Y + Ctr_Y), "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = 40 : X2 = 40 + XR : Y2 = 40                                          ' above and 40 pixel further
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)


        PrtPoint = 40 : YP = YR / 4 + 40
        objGraphic.DrawString(Format((Max_Y / 2 + Ctr_Y), "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = 40 : YP = (YR / 2 + 40)
        objGraphic.DrawString(Format(Min_X, "##0.00") & " , " & Format(Ctr_Y, "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = 40 : YP = (YR / 4 * 3 + 40)
        objGraphic.DrawString(Format(Max_Y / 2 * -1 + Ctr_Y, "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = 40 : YP = (YR + 40)
        objGraphic.DrawString(Format(Max_Y * -1 + Ctr_Y, "##0.00000"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = 40 : Y1 = YP : X2 = 40 + XR : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        '-------- Draw X Axis Data -----------------------------------------------------------------------------------------------
        X1 = 40 : Y1 = YR + 40 : X2 = 40 : Y2 = 40
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)


        PrtPoint = (XR / 4 + 40) : YP = (YR + 40)
        objGraphic.DrawString(Format((Ratio_X / 4 + Min_X), "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = 40 : X2 = PrtPoint : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = (XR / 2 + 40) : YP = (YR + 40)
        objGraphic.DrawString(Format((Ratio_X / 2 + Min_X), "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = 40 : X2 = PrtPoint : Y2 = YP
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = (XR / 4 * 3 + 40) : YP = (YR + 40)
        objGraphic.DrawString(Format((Ratio_X / 4 * 3 + Min_X), "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = YP : X2 = PrtPoint : Y2 = 40
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        PrtPoint = (XR + 40) : YP = YR + 40
        objGraphic.DrawString(Format(Ratio_X + Min_X, "##0.00"), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint : Y1 = YP : X2 = PrtPoint : Y2 = 40
        objGraphic.DrawLine(MypenGray, X1, Y1, X2, Y2)

        '-------- Draw Graph && X and Y Axis -------------------------------------------------------------------------------------
        XR = (PictureBox_Graph.Width - 300) / Ratio_X
        YR = (PictureBox_Graph.Height - 80) / (Max_Y * 2)
        For PrtPoint = 2 To Wlength(0)
            X1 = XR * (X_Axis(PrtPoint - 1) - Min_X) + 40
            ' Y_AxisNum(1) selects the series row of Y_Array, and the solid blue pen draws it.
            Y1 = PictureBox_Graph.Height / 2 - YR * (Y_Array(Y_AxisNum(1), PrtPoint - 1) - Ctr_Y)
            X2 = XR * (X_Axis(PrtPoint) - Min_X) + 40
            Y2 = PictureBox_Graph.Height / 2 - YR * (Y_Array(Y_AxisNum(1), PrtPoint) - Ctr_Y)
            objGraphic.DrawLine(Mypen, X1, Y1, X2, Y2)
        Next

        ' The two legend entries sit 20 pixels above and below the vertical middle. Their captions
        ' come from ListName through Lable_Num, which is indexed separately from Y_AxisNum.
        PrtPoint = PictureBox_Graph.Width - 150 : YP = PictureBox_Graph.Height / 2 - 20
        '************************************ Selected each lable ***************************************************
        objGraphic.DrawString(ListName(Lable_Num(1)), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint - 100 : Y1 = YP + 10
        X2 = PrtPoint - 10 : Y2 = YP + 10
        objGraphic.DrawLine(Mypen, X1, Y1, X2, Y2)


        ' The second series uses the same scale values as the first, so both are read against the
        ' same gridline labels.
        XR = (PictureBox_Graph.Width - 300) / Ratio_X
        YR = (PictureBox_Graph.Height - 80) / (Max_Y * 2)
        For PrtPoint = 2 To Wlength(0)
            X1 = XR * (X_Axis(PrtPoint - 1) - Min_X) + 40
            Y1 = PictureBox_Graph.Height / 2 - YR * (Y_Array(Y_AxisNum(2), PrtPoint - 1) - Ctr_Y)
            X2 = XR * (X_Axis(PrtPoint) - Min_X) + 40
            Y2 = PictureBox_Graph.Height / 2 - YR * (Y_Array(Y_AxisNum(2), PrtPoint) - Ctr_Y)
            ' The dashed red pen keeps the second series distinguishable where it overlaps the
            ' first.
            objGraphic.DrawLine(MypenRed, X1, Y1, X2, Y2)
        Next
        '************************************ Selected each lable ***************************************************
        PrtPoint = PictureBox_Graph.Width - 150 : YP = PictureBox_Graph.Height / 2 + 20
        objGraphic.DrawString(ListName(Lable_Num(2)), New Font("Arial", 8), Brushes.Black, PrtPoint, YP)
        X1 = PrtPoint - 100 : Y1 = YP + 10
        X2 = PrtPoint - 10 : Y2 = YP + 10
        objGraphic.DrawLine(MypenRed, X1, Y1, X2, Y2)


        ' This follows the same ownership as DrawGraph_1: the helpers are freed, and the bitmap
        ' lives on as the displayed image until the next call.
        objGraphic.Dispose() : Mypen.Dispose() : MypenRed.Dispose() : MypenGray.Dispose() : Mybrush.Dispose()
        PictureBox_Graph.Image = objBitmap                         ' Draw
        PictureBox_Graph.BackgroundImage = Nothing
    End Sub

    ''' <summary>
    ''' Returns the Post-th token of General, counting from 0, as a Double. General is a line split
    ''' at spaces; only tokens that start with a letter, digit or punctuation are counted, so the
    ''' empty tokens between repeated spaces are skipped.
    ''' </summary>
    Private Function TextNumber(ByVal General, ByVal Post)
        '   General is the compound
        '   Post   is the position of the value
        Dim i As Integer, Apost As Integer, cnt As Integer
        Dim Afloat As Double
        Apost = 0 : cnt = 0
        ' The scan works one character at a time, not by words. cnt counts each letter, digit or
        ' punctuation character and skips spaces and anything else, such as symbols, so Post
        ' selects the Post-th such character counting from 0. For example, "12.5 3" with Post 1
        ' matches '2'.
        For i = 0 To General.Length - 1
            If (Char.IsLetterOrDigit(General(i))) Or (Char.IsPunctuation(General(i))) Then
                If cnt = Post Then
                    ' Only the one matched character is assigned here, not the rest of the run it
                    ' belongs to. General is untyped, so the indexing is resolved at run time.
                    Afloat = General(i)
                    Exit For
                Else
                    cnt = cnt + 1
                End If
            End If
        Next
        ' If General has no more than Post counted tokens, the result is 0.
        Return Afloat
    End Function
End Class

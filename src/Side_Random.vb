''' <summary>
''' Draws shaded or wireframe three-dimensional views of the quadrilateral-panel models held in
''' MeshChk onto the Picture control. Angles, zoom, shifts and options come from the Rotation_Image
''' scroll bars and check boxes. Each paint pass scales every node, builds a MathPic and rotates the
''' node through RotatePoint, then projects rotated X and Z to the screen; rotated Y serves as the
''' depth key for back-to-front painting. Hull_St and Hull_Pt share the fields avgZ, order, AvgAng,
''' Xst and Zst, so Hull_Pt must run after Hull_St for the same model: Hull_St sizes those arrays
''' and fills the first half, and Hull_Pt adds a copy of the model reflected through Y = 0 and
''' paints both halves in one sorted pass. Panel colours come either from a shading angle per panel
''' or from ImCtr.PresColor, chosen by MeshChk.CallFrom.
''' </summary>
Public Class Side_Random
    ''' <summary>
    ''' Late-bound holder for the MathPic instance; it is replaced with a new object for every node
    ''' that is rotated.
    ''' </summary>
    Dim obj
    ''' <summary>
    ''' Counter advanced by Moving; it is separate from the N parameter of the drawing routines,
    ''' which Picture_Paint passes as 0.
    ''' </summary>
    Dim N As Integer
    Dim NSlide As Integer
    Dim XSkala As Single
    Public XPointer As Integer
    Public YPointer As Integer
    ''' <summary>
    ''' Scratch result of the latest RotatePoint call, read back straight after each call.
    ''' </summary>
    Dim RotPoint As TDPoint
    ''' <summary>
    ''' Screen offsets set in Picture_Paint from the shift bars and added to every projected point
    ''' in Hull_St and Hull_Pt.
    ''' </summary>
    Dim X_Post, Y_Post As Integer
    ''' <summary>
    ''' Per-panel RGB values for model 1, indexed (1, panel, channel 1 to 3), filled once in
    ''' Side_Random_Load.
    ''' </summary>
    Dim ColorPnl(,,) As Integer
    ''' <summary>
    ''' avgZ and order hold depth keys and panel ids for both halves, and ids above the panel count
    ''' belong to the reflected copy. Xst and Zst hold the screen corners of the Hull_St panels.
    ''' AvgAng holds shading angles, with middle index 0 written by Hull_St and 1 by Hull_Pt.
    ''' </summary>
    Dim avgZ() As Double, order() As Integer, Xst(,) As Double, Zst(,) As Double, AvgAng(,,) As Single

    ''' <summary>
    ''' Every setting is read again from the controls on each paint, so a moved bar takes effect at
    ''' the next invalidate. Xs converts model units to pixels as picture height over
    ''' MeshChk.Length, and GridZoom is a third of the scale bar, so a bar value of 3 leaves sizes
    ''' at Xs alone.
    ''' </summary>
    Private Sub Picture_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture.Paint
        Dim X As Integer, Xs, GridZoom As Single
        Dim G As Graphics
        Dim B As PictureBox
        G = e.Graphics
        B = Picture

        Xs = Picture.Height / MeshChk.Length
        GridZoom = Rotation_Image.HScrollBarScaleUp.Value / 3
        Picture.BackColor = Color.Black
        ' The shift bars are centred at 500: a value of 620 moves the drawing 120 pixels right,
        ' and 380 moves it 120 pixels left.
        X_Post = Rotation_Image.X_Shift.Value - 500
        Y_Post = Rotation_Image.Y_Shift.Value - 500
        ' Models are numbered from 1. For each one, Hull_St runs before Hull_Pt because Hull_Pt
        ' reads the avgZ, order, Xst, Zst and AvgAng data that Hull_St leaves in the fields.
        For X = 1 To MeshChk.TotModel
            'Cross Sectional
            Hull_St(X, G, B, Rotation_Image.HScrollBarXRotation.Value, Rotation_Image.HScrollBarYRotation.Value, Rotation_Image.HScrollBarZRotation.Value, Xs, GridZoom, 0)
            ' The reflected half is drawn only when full is checked, and Hull_Pt then does all
            ' surface filling for this model.
            If Rotation_Image.full.Checked Then
                'Hull
                Hull_Pt(X, G, B, Rotation_Image.HScrollBarXRotation.Value, Rotation_Image.HScrollBarYRotation.Value, Rotation_Image.HScrollBarZRotation.Value, Xs, GridZoom, 0)
            End If

        Next X
    End Sub
    Private Sub Picture_Paint_Ori(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub
    ''' <summary>
    ''' Draws a flat 40 by 40 grid of quadrilaterals at height 0, spanning the picture width and
    ''' height centred on the origin. It is rotated by the given angles plus N with no fixed offset.
    ''' Unlike the hull routines, which use rotated Z as screen y, nodes here are projected with
    ''' rotated X and Y.
    ''' </summary>
    Private Sub Free_Surface(ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)
        ' Converts degrees to radians; with XRotate 90 and N 0 the angle is π/2.
        XRotate = (((0 + XRotate) + N) * Math.PI) / 180
        YRotate = (((0 + YRotate) + N) * Math.PI) / 180
        ZRotate = (((0 + ZRotate) + N) * Math.PI) / 180
        Dim Count As Integer, xg(,), yg(,), mg(,) As Single
        Count = 40
        ' Upper bounds of Count give 41 nodes per side, so the second loop builds 40 cells, each
        ' from node (i, j) to node (i + 1, j + 1).
        ReDim xg(Count, Count), yg(Count, Count), mg(Count, Count)

        For i = 0 To Count
            For j = 0 To Count
                ' Before zoom, node i = 0 sits at minus half the width and i = 40 at plus half;
                ' with a width of 400 the step is 10 pixels.
                xg(i, j) = GridZoom * XYZskala * ((Picture.Width / Count) * i - Picture.Width / 2)
                yg(i, j) = GridZoom * XYZskala * ((Picture.Height / Count) * j - Picture.Height / 2)
                mg(i, j) = GridZoom * XYZskala * 0
                ' A fresh MathPic is built with the same angles for every node before RotatePoint
                ' runs.
                obj = New MathPic
                obj.MatrixBuild(XRotate, YRotate, ZRotate)
                RotPoint = RotatePoint(xg(i, j), yg(i, j), mg(i, j))
                xg(i, j) = B.Width / 2 + RotPoint.X
                yg(i, j) = B.Height / 2 + RotPoint.Y
                mg(i, j) = B.Height / 2 + RotPoint.Z
            Next
        Next
        For i = 0 To Count - 1
            For j = 0 To Count - 1
                Dim pPnts() As PointF
                Dim G2P1, G2P2, G2P3, G2P4 As PointF
                G2P1 = New PointF(xg(i, j), yg(i, j))
                G2P2 = New PointF(xg(i + 1, j), yg(i + 1, j))
                G2P3 = New PointF(xg(i + 1, j + 1), yg(i + 1, j + 1))
                G2P4 = New PointF(xg(i, j + 1), yg(i, j + 1))

                Dim p(3) As PointF
                p(0) = G2P1 : p(1) = G2P2 : p(2) = G2P3 : p(3) = G2P4

                pPnts = p

                ' Outline and fill are independent. With both boxes checked, each cell is filled
                ' in solid blue after its outline is drawn, so the fill covers the line.
                If Rotation_Image.CheckShip_Line.Checked Then
                    Dim LinePen As New Pen(Color.Blue, 0.1)
                    G.DrawPolygon(LinePen, pPnts)
                End If
                If Rotation_Image.CheckF_Surface.Checked Then
                    Dim FillBrush As New SolidBrush(Color.Blue)
                    G.FillPolygon(FillBrush, pPnts)
                    FillBrush.Dispose()
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds the same grid as Free_Surface, but the fill is toggled by CheckS_Bed instead of
    ''' CheckF_Surface.
    ''' </summary>
    Private Sub Sea_Bed(ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)
        XRotate = (((0 + XRotate) + N) * Math.PI) / 180
        YRotate = (((0 + YRotate) + N) * Math.PI) / 180
        ZRotate = (((0 + ZRotate) + N) * Math.PI) / 180
        Dim Count As Integer, xg(,), yg(,), mg(,) As Single
        Count = 40
        ReDim xg(Count, Count), yg(Count, Count), mg(Count, Count)

        For i = 0 To Count
            For j = 0 To Count
                xg(i, j) = GridZoom * XYZskala * ((Picture.Width / Count) * i - Picture.Width / 2)
                yg(i, j) = GridZoom * XYZskala * ((Picture.Height / Count) * j - Picture.Height / 2)
                ' Every bed node is lifted by the same scaled MeshChk.Depth before rotation, so
                ' the grid stays a flat plane parallel to the one at height 0.
                mg(i, j) = GridZoom * XYZskala * MeshChk.Depth
                obj = New MathPic
                obj.MatrixBuild(XRotate, YRotate, ZRotate)
                RotPoint = RotatePoint(xg(i, j), yg(i, j), mg(i, j))
                xg(i, j) = B.Width / 2 + RotPoint.X
                yg(i, j) = B.Height / 2 + RotPoint.Y
                mg(i, j) = B.Height / 2 - RotPoint.Z
            Next
        Next
        For i = 0 To Count - 1
            For j = 0 To Count - 1
                Dim pPnts() As PointF
                Dim G2P1, G2P2, G2P3, G2P4 As PointF
                G2P1 = New PointF(xg(i, j), yg(i, j))
                G2P2 = New PointF(xg(i + 1, j), yg(i + 1, j))
                G2P3 = New PointF(xg(i + 1, j + 1), yg(i + 1, j + 1))
                G2P4 = New PointF(xg(i, j + 1), yg(i, j + 1))

                Dim p(3) As PointF
                p(0) = G2P1 : p(1) = G2P2 : p(2) = G2P3 : p(3) = G2P4

                pPnts = p

                If Rotation_Image.CheckShip_Line.Checked Then
                    Dim LinePen As New Pen(Color.Blue, 0.1)
                    G.DrawPolygon(LinePen, pPnts)
                End If
                If Rotation_Image.CheckS_Bed.Checked Then
                    Dim FillBrush As New SolidBrush(Color.Blue)
                    G.FillPolygon(FillBrush, pPnts)
                    FillBrush.Dispose()
                End If

            Next
        Next


    End Sub
    Private Sub Column_St(ByVal t, ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)

    End Sub
    Private Sub Column_Pt(ByVal t, ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)

    End Sub
    ''' <summary>
    ''' Draws one model t. It transforms the model's nodes and optionally outlines each panel, then
    ''' computes a depth key and a shading angle for every panel. It then either paints the panels
    ''' back to front or, when the full view is on, stores their screen corners so Hull_Pt can paint
    ''' them together with the reflected copy. The d, c, i and j loops each run once, so only index
    ''' 0 of the first two array dimensions is filled.
    ''' </summary>
    Private Sub Hull_St(ByVal t, ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)
        Dim xg(,,), yg(,,), mg(,,), xgNo(,,), ygNo(,,), mgNo(,,) As Single, NrOnX() As Integer
        Dim SwapZ, XRad, YRad, ZRad As Double
        Dim con, Zarea As Integer, Zmax As Double
        Dim G2P1, G2P2 As PointF
        Dim AtanX As Double
        ' XRad, YRad and ZRad keep the raw bar angles for shading, while the parameters are
        ' overwritten below with the view angles.
        XRad = (XRotate * Math.PI) / 180
        YRad = (YRotate * Math.PI) / 180
        ZRad = (ZRotate * Math.PI) / 180

        ' The view angles add fixed offsets of 45, 25 and 15 degrees plus N, so bars at 0 and N at
        ' 0 still give a tilted view.
        XRotate = (((45 + XRotate) + N) * Math.PI) / 180
        YRotate = (((25 + YRotate) + N) * Math.PI) / 180
        ZRotate = (((15 + ZRotate) + N) * Math.PI) / 180
        ReDim xg(1, 1, MeshChk.X(0, 0)), yg(1, 1, MeshChk.X(0, 0)), mg(1, 1, MeshChk.X(0, 0))
        ' Reallocating AvgAng here clears the entries the previous model left, so each model gets
        ' fresh angles from both routines.
        ReDim xgNo(1, 1, MeshChk.Panel(t, 0, 0)), ygNo(1, 1, MeshChk.Panel(t, 0, 0)), mgNo(1, 1, MeshChk.Panel(t, 0, 0)), AvgAng(1, 1, MeshChk.Panel(t, 0, 0))
        For d = 0 To 0
            For c = 0 To 0
                ' MeshChk.X(t, 0) gives the last node index, and each coordinate is scaled by
                ' GridZoom and XYZskala before rotation.
                For i = 1 To MeshChk.X(t, 0)
                    xg(d, 0, i) = GridZoom * XYZskala * (MeshChk.X(t, i))
                    yg(d, 0, i) = GridZoom * XYZskala * (MeshChk.Y(t, i))
                    mg(d, 0, i) = GridZoom * XYZskala * (MeshChk.Z(t, i))
                    ' A new MathPic is built with the view angles for each node before RotatePoint
                    ' is called.
                    obj = New MathPic
                    obj.MatrixBuild(XRotate, YRotate, ZRotate)
                    RotPoint = RotatePoint(xg(d, 0, i), yg(d, 0, i), mg(d, 0, i))
                    ' Rotated points are moved to the picture centre. mg also gets half the height
                    ' because it becomes screen y below.
                    xg(d, 0, i) = RotPoint.X + B.Width / 2
                    yg(d, 0, i) = RotPoint.Y + B.Height / 2
                    mg(d, 0, i) = RotPoint.Z + B.Height / 2
                Next i
            Next c

            ' Panel(t, jj, k) names the node at corner k of panel jj. The four edges drawn are
            ' 1-2, 2-4, 1-3 and 3-4, so the corners go round the panel in the order 1, 2, 4, 3. A
            ' two-point DrawPolygon renders a single segment, with screen x from rotated X and
            ' screen y from rotated Z, each plus its shift.
            If Rotation_Image.CheckShip_Line.Checked = True Then
                For j = 0 To 0

                    For jj = 1 To MeshChk.Panel(t, 0, 0)
                        ' The pen colour is taken from the background of TxtShip_Line; a pen is
                        ' created and disposed for each panel.
                        Dim sng As New Pen(Rotation_Image.TxtShip_Line.BackColor, 0.1)

                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 1)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 1)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 2)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 2)) + Y_Post)

                        Dim pPnts() As PointF = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)
                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 2)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 2)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 4)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 4)) + Y_Post)

                        pPnts = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)
                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 1)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 1)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 3)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 3)) + Y_Post)

                        pPnts = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)


                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 3)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 3)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 4)) + X_Post, mg(d, j, MeshChk.Panel(t, jj, 4)) + Y_Post)

                        pPnts = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)
                        sng.Dispose()
                    Next jj
                Next j
            End If

            ' Zmax ends as the largest shifted rotated Z among the nodes, or 0 if no node exceeds
            ' it.
            Zmax = 0
            For i = 0 To 0
                For ii = 1 To MeshChk.X(t, 0)
                    If Zmax < mg(d, i, ii) Then Zmax = mg(d, i, ii)
                Next ii
            Next i
            ' Sized for twice the panel count P so Hull_Pt can place the reflected panels at
            ' indices P + 1 to 2P; this ReDim also discards the keys left from the previous model.
            ReDim avgZ(MeshChk.Panel(t, 0, 0) * 2), order(MeshChk.Panel(t, 0, 0) * 2)

            ' The depth key is the mean rotated Y of the four corners, the one axis the projection
            ' drops. order starts as the identity, so order(jj) = jj until the sort moves it.
            For jj = 1 To MeshChk.Panel(t, 0, 0)
                avgZ(jj) = (yg(d, 0, MeshChk.Panel(t, jj, 1)) + yg(d, 0, MeshChk.Panel(t, jj, 2)) + yg(d, 0, MeshChk.Panel(t, jj, 3)) + yg(d, 0, MeshChk.Panel(t, jj, 4))) / 4
                order(jj) = jj
            Next

            For jj = 1 To MeshChk.Panel(t, 0, 0)    'Cal Angle
                ' Per-panel shading angle from the normal of model t, turned by the bar angles
                ' without the fixed offsets.
                AtanX = MeshChk.NorVec(t, jj, 1) + MeshChk.NorVec(t, jj, 2) + MeshChk.NorVec(t, jj, 3)
                ' AtanX sums the three normal components and serves as the common x argument of
                ' Atan2 for all three angles. With normal (0, 0, 1), the angles before the bar
                ' offsets are 0, 0 and π/4.
                xgNo(0, 0, jj) = Math.Atan2(MeshChk.NorVec(t, jj, 1), AtanX) + XRad
                ygNo(0, 0, jj) = Math.Atan2(MeshChk.NorVec(t, jj, 2), AtanX) + YRad
                mgNo(0, 0, jj) = Math.Atan2(MeshChk.NorVec(t, jj, 3), AtanX) + ZRad
                ' The angle triple is weighted by π/4, -π/4 and -π/3, then divided by its own
                ' length times a fixed constant. The result is later passed through Math.Cos to
                ' choose and scale the colour.
                AvgAng(0, 0, jj) = ((Math.PI / 4 * xgNo(0, 0, jj)) + -(Math.PI / 4 * ygNo(0, 0, jj)) + (-Math.PI / 3 * mgNo(0, 0, jj))) / (Math.Pow((xgNo(0, 0, jj) ^ 2) + (ygNo(0, 0, jj) ^ 2) + (mgNo(0, 0, jj) ^ 2), 0.5) * 1.52653963635679)
            Next

            ReDim NrOnX(4)

            ' With the full view off, Hull_St paints its own panels. With it on, painting is left
            ' to Hull_Pt, which sorts these panels together with the reflected ones.
            If Rotation_Image.CheckShip_Surface.Checked = True And Rotation_Image.full.Checked = False Then
                Try
                    ' Selection sort in descending avgZ, moving each panel id in order along with
                    ' its key. Larger keys are painted first, so panels with smaller rotated Y end
                    ' up on top. Example: keys 5, 9 and 7 for panels 1, 2 and 3 give order 2, 3,
                    ' 1.
                    For jj = 1 To MeshChk.Panel(t, 0, 0)

                        Dim maxIndex As Integer = jj

                        For ii = jj + 1 To MeshChk.Panel(t, 0, 0)
                            If avgZ(ii) > avgZ(maxIndex) Then
                                maxIndex = ii
                            End If
                        Next

                        If maxIndex <> jj Then 'swapping
                            SwapZ = avgZ(jj)
                            avgZ(jj) = avgZ(maxIndex)
                            avgZ(maxIndex) = SwapZ
                            SwapZ = order(jj)
                            order(jj) = order(maxIndex)
                            order(maxIndex) = SwapZ
                        End If
                    Next
                    For i = 0 To 0

                        For jj = 1 To MeshChk.Panel(t, 0, 0)
                            con = order(jj)
                            ' Corners are taken in the order 1, 3, 4, 2, which walks the panel
                            ' boundary along the same edges that are outlined above.
                            Dim pPntsS1 = New PointF(xg(d, i, MeshChk.Panel(t, con, 1)) + X_Post, mg(d, i, MeshChk.Panel(t, con, 1)) + Y_Post)
                            Dim pPntsS2 = New PointF(xg(d, i, MeshChk.Panel(t, con, 3)) + X_Post, mg(d, i, MeshChk.Panel(t, con, 3)) + Y_Post)
                            Dim pPntsS3 = New PointF(xg(d, i, MeshChk.Panel(t, con, 4)) + X_Post, mg(d, i, MeshChk.Panel(t, con, 4)) + Y_Post)
                            Dim pPntsS4 = New PointF(xg(d, i, MeshChk.Panel(t, con, 2)) + X_Post, mg(d, i, MeshChk.Panel(t, con, 2)) + Y_Post)

                            Dim pPntsSS() As PointF = New PointF() {pPntsS1, pPntsS2, pPntsS3, pPntsS4}
                            ' A PathGradientBrush with the same colour at the centre and at all
                            ' four corners fills the panel in one flat colour.
                            Dim myGradientBrush As New System.Drawing.Drawing2D.PathGradientBrush(pPntsSS)

                            If MeshChk.CallFrom = 1 Then
                                ' A cosine of 1 gives Zarea 220 and colour (0, 220, 220), and a
                                ' cosine of 0.5 gives 110. A negative cosine switches to the (Z,
                                ' Z, 0) family at half the scale, so -1 gives (110, 110, 0).
                                ' Assigning to the Integer Zarea rounds the product.
                                If Math.Cos(AvgAng(0, 0, con)) >= 0 Then
                                    Zarea = Math.Abs(Math.Cos(AvgAng(0, 0, con)) * 220)
                                    myGradientBrush.CenterColor = Color.FromArgb(0, Zarea, Zarea)

                                    Dim myColors() As Color = New Color() {Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea)}
                                    myGradientBrush.SurroundColors = myColors
                                Else
                                    Zarea = Math.Abs(Math.Cos(AvgAng(0, 0, con)) * 110)
                                    myGradientBrush.CenterColor = Color.FromArgb(Zarea, Zarea, 0)

                                    Dim myColors() As Color = New Color() {Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0)}
                                    myGradientBrush.SurroundColors = myColors
                                End If

                            ElseIf MeshChk.CallFrom = 2 Then
                                ' CallFrom 2 takes the colour from ImCtr.PresColor for the current
                                ' Bnum, indexed by the sorted panel id con. Color.FromArgb throws
                                ' if any channel is outside 0 to 255.
                                myGradientBrush.CenterColor = Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3))
                                Dim myColors() As Color = New Color() {Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3))}
                                myGradientBrush.SurroundColors = myColors
                            End If

                            G.FillPolygon(myGradientBrush, pPntsSS)

                            myGradientBrush.Dispose()
                        Next jj
                    Next
                Catch ex As Exception
                    ' Any exception in the sort or fill above ends this model's painting and
                    ' lowers one rotation bar by 1. The bar depends on the selected view option: X
                    ' for TopView or Front, Y for Side, Z for Random. No bar changes when none of
                    ' these is checked.
                    If Rotation_Image.TopView.Checked Then
                        Rotation_Image.HScrollBarXRotation.Value = Rotation_Image.HScrollBarXRotation.Value - 1
                    ElseIf Rotation_Image.Side.Checked Then
                        Rotation_Image.HScrollBarYRotation.Value = Rotation_Image.HScrollBarYRotation.Value - 1
                    ElseIf Rotation_Image.Front.Checked Then
                        Rotation_Image.HScrollBarXRotation.Value = Rotation_Image.HScrollBarXRotation.Value - 1
                    ElseIf Rotation_Image.Random.Checked Then
                        Rotation_Image.HScrollBarZRotation.Value = Rotation_Image.HScrollBarZRotation.Value - 1
                    End If
                Finally

                End Try

            ElseIf Rotation_Image.CheckShip_Surface.Checked = True And Rotation_Image.full.Checked = True Then
                ' In full view, the screen x and y of every corner of every panel are copied into
                ' Xst and Zst, indexed (panel, corner 1 to 4), so Hull_Pt can fill these panels in
                ' its combined sort. The first half of avgZ and order is left unsorted for
                ' Hull_Pt.
                ReDim Xst(MeshChk.Panel(t, 0, 0), 4), Zst(MeshChk.Panel(t, 0, 0), 4)
                For i = 0 To 0
                    For ii = 1 To MeshChk.Panel(t, 0, 0)
                        For iii = 1 To 4
                            Xst(ii, iii) = xg(d, i, MeshChk.Panel(t, ii, iii))
                            Zst(ii, iii) = mg(d, i, MeshChk.Panel(t, ii, iii))
                        Next
                    Next
                Next

            End If
        Next d

    End Sub
    Private Sub Hull_St_Ori(ByVal t, ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)
    End Sub
    ''' <summary>
    ''' Draws model t reflected through Y = 0 by negating every Y before rotation, using the same
    ''' view angles as Hull_St. Its panels take ids P + 1 to 2P in the shared avgZ and order, after
    ''' ids 1 to P from Hull_St, and the whole range is sorted and filled in one back-to-front pass.
    ''' Picture_Paint calls it only when full is checked, after Hull_St has sized the shared arrays
    ''' for the same t.
    ''' </summary>
    Private Sub Hull_Pt(ByVal t, ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)
        Dim xg(,,), yg(,,), zg(,,), xgNo(,,), ygNo(,,), zgNo(,,) As Single, NrOnX() As Integer
        Dim SwapZ, XRad, YRad, ZRad As Double
        Dim con, OrgXshift, Zarea As Integer, Zmax As Double
        Dim G2P1, G2P2 As PointF
        Dim AtanX As Double
        XRad = (XRotate * Math.PI) / 180
        YRad = (YRotate * Math.PI) / 180
        ZRad = (ZRotate * Math.PI) / 180

        XRotate = (((45 + XRotate) + N) * Math.PI) / 180
        YRotate = (((25 + YRotate) + N) * Math.PI) / 180
        ZRotate = (((15 + ZRotate) + N) * Math.PI) / 180
        ReDim xg(1, 1, MeshChk.X(0, 0)), yg(1, 1, MeshChk.X(0, 0))
        ReDim zg(1, 1, MeshChk.X(0, 0))
        ReDim xgNo(1, 1, MeshChk.Panel(t, 0, 0)), ygNo(1, 1, MeshChk.Panel(t, 0, 0)), zgNo(1, 1, MeshChk.Panel(t, 0, 0))
        For d = 0 To 0
            For c = 0 To 0
                For i = 1 To MeshChk.X(t, 0)
                    xg(d, 0, i) = GridZoom * XYZskala * (MeshChk.X(t, i))
                    ' The minus sign reflects the model: a node at Y = 2 is placed at Y = -2
                    ' before scaling and rotation.
                    yg(d, 0, i) = GridZoom * XYZskala * -(MeshChk.Y(t, i))
                    zg(d, 0, i) = GridZoom * XYZskala * (MeshChk.Z(t, i))
                    obj = New MathPic
                    obj.MatrixBuild(XRotate, YRotate, ZRotate)
                    RotPoint = RotatePoint(xg(d, 0, i), yg(d, 0, i), zg(d, 0, i))
                    xg(d, 0, i) = RotPoint.X + B.Width / 2
                    yg(d, 0, i) = RotPoint.Y + B.Height / 2
                    zg(d, 0, i) = RotPoint.Z + B.Height / 2
                Next i
            Next c

            ' Unlike in Hull_St, outlines here are skipped whenever surfaces are on.
            If Rotation_Image.CheckShip_Line.Checked = True And Rotation_Image.CheckShip_Surface.Checked = False Then

                For j = 0 To 0

                    For jj = 1 To MeshChk.Panel(t, 0, 0)
                        Dim sng As New Pen(Rotation_Image.TxtShip_Line.BackColor, 0.1)

                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 1)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 1)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 2)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 2)) + Y_Post)

                        Dim pPnts() As PointF = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)

                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 2)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 2)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 4)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 4)) + Y_Post)

                        pPnts = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)

                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 1)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 1)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 3)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 3)) + Y_Post)

                        pPnts = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)


                        G2P1 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 3)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 3)) + Y_Post)
                        G2P2 = New PointF(xg(d, j, MeshChk.Panel(t, jj, 4)) + X_Post, zg(d, j, MeshChk.Panel(t, jj, 4)) + Y_Post)

                        pPnts = New PointF() {G2P1, G2P2}

                        G.DrawPolygon(sng, pPnts)
                        sng.Dispose()

                    Next jj
                Next j
            End If
            Zmax = 0
            For i = 0 To 0
                For ii = 1 To MeshChk.X(t, 0)
                    If Zmax < zg(d, i, ii) Then Zmax = zg(d, i, ii)
                Next ii
            Next i

            For jj = 1 To MeshChk.Panel(t, 0, 0)
                AtanX = MeshChk.NorVec(t, jj, 1) + MeshChk.NorVec(t, jj, 2) + MeshChk.NorVec(t, jj, 3)
                xgNo(0, 0, jj) = Math.Atan2(MeshChk.NorVec(t, jj, 1), AtanX) + XRad
                ' The Y angle is negated to match the reflected coordinates. Results go to AvgAng
                ' with middle index 1, so the Hull_St angles at index 0 stay intact.
                ygNo(0, 0, jj) = Math.Atan2(MeshChk.NorVec(t, jj, 2), AtanX) * -1 + YRad
                zgNo(0, 0, jj) = Math.Atan2(MeshChk.NorVec(t, jj, 3), AtanX) + ZRad
                AvgAng(0, 1, jj) = ((Math.PI / 4 * xgNo(0, 0, jj)) + -(Math.PI / 4 * ygNo(0, 0, jj)) + (-Math.PI / 3 * zgNo(0, 0, jj))) / (Math.Pow((xgNo(0, 0, jj) ^ 2) + (ygNo(0, 0, jj) ^ 2) + (zgNo(0, 0, jj) ^ 2), 0.5) * 1.52653963635679)
            Next

            ' The reflected panels take ids P + 1 to 2P: with P = 30, id 31 maps back to panel 1
            ' through OrgXshift = 31 - 30. Their depth key averages the reflected rotated Y of the
            ' same four corners.
            For jj = 1 + MeshChk.Panel(t, 0, 0) To MeshChk.Panel(t, 0, 0) * 2
                OrgXshift = jj - MeshChk.Panel(t, 0, 0)
                avgZ(jj) = (yg(d, 0, MeshChk.Panel(t, OrgXshift, 1)) + yg(d, 0, MeshChk.Panel(t, OrgXshift, 2)) + yg(d, 0, MeshChk.Panel(t, OrgXshift, 3)) + yg(d, 0, MeshChk.Panel(t, OrgXshift, 4))) / 4
                order(jj) = jj
            Next

            ReDim NrOnX(4)

            If Rotation_Image.CheckShip_Surface.Checked = True Then

                Try
                    ' Ids 1 to 2P are sorted together in descending avgZ, so the Hull_St panels
                    ' and the reflected panels interleave by depth rather than one half covering
                    ' the other.
                    For jj = 1 To MeshChk.Panel(t, 0, 0) * 2

                        Dim maxIndex As Integer = jj

                        For ii = jj + 1 To MeshChk.Panel(t, 0, 0) * 2
                            If avgZ(ii) > avgZ(maxIndex) Then
                                maxIndex = ii
                            End If
                        Next

                        If maxIndex <> jj Then 'swapping
                            SwapZ = avgZ(jj)
                            avgZ(jj) = avgZ(maxIndex)
                            avgZ(maxIndex) = SwapZ
                            SwapZ = order(jj)
                            order(jj) = order(maxIndex)
                            order(maxIndex) = SwapZ
                        End If
                    Next

                    For i = 0 To 0

                        For jj = 1 To MeshChk.Panel(t, 0, 0) * 2
                            con = order(jj)
                            ' Ids above P are reflected panels, drawn from the current xg and zg
                            ' with AvgAng index 1. Ids up to P are Hull_St panels, drawn from the
                            ' stored Xst and Zst corners with AvgAng index 0.
                            If con > MeshChk.Panel(t, 0, 0) Then

                                OrgXshift = con - MeshChk.Panel(t, 0, 0)
                                Dim pPntsS1 = New PointF(xg(d, i, MeshChk.Panel(t, OrgXshift, 1)) + X_Post, zg(d, i, MeshChk.Panel(t, OrgXshift, 1)) + Y_Post)
                                Dim pPntsS2 = New PointF(xg(d, i, MeshChk.Panel(t, OrgXshift, 3)) + X_Post, zg(d, i, MeshChk.Panel(t, OrgXshift, 3)) + Y_Post)
                                Dim pPntsS3 = New PointF(xg(d, i, MeshChk.Panel(t, OrgXshift, 4)) + X_Post, zg(d, i, MeshChk.Panel(t, OrgXshift, 4)) + Y_Post)
                                Dim pPntsS4 = New PointF(xg(d, i, MeshChk.Panel(t, OrgXshift, 2)) + X_Post, zg(d, i, MeshChk.Panel(t, OrgXshift, 2)) + Y_Post)

                                Dim pPntsSS() As PointF = New PointF() {pPntsS1, pPntsS2, pPntsS3, pPntsS4}
                                Dim myGradientBrush As New System.Drawing.Drawing2D.PathGradientBrush(pPntsSS)
                                If MeshChk.CallFrom = 1 Then
                                    If Math.Cos(AvgAng(0, 1, OrgXshift)) >= 0 Then
                                        Zarea = Math.Abs(Math.Cos(AvgAng(0, 1, OrgXshift)) * 220)
                                        myGradientBrush.CenterColor = Color.FromArgb(0, Zarea, Zarea)

                                        Dim myColors() As Color = New Color() {Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea)}
                                        myGradientBrush.SurroundColors = myColors
                                    Else
                                        Zarea = Math.Abs(Math.Cos(AvgAng(0, 1, OrgXshift)) * 110)
                                        myGradientBrush.CenterColor = Color.FromArgb(Zarea, Zarea, 0)

                                        Dim myColors() As Color = New Color() {Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0)}
                                        myGradientBrush.SurroundColors = myColors
                                    End If

                                ElseIf MeshChk.CallFrom = 2 Then
                                    myGradientBrush.CenterColor = Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 1), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 2), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 3))
                                    Dim myColors() As Color = New Color() {Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 1), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 2), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 1), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 2), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 1), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 2), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 1), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 2), ImCtr.PresColor(ImCtr.Bnum, OrgXshift, 3))}
                                    myGradientBrush.SurroundColors = myColors
                                End If

                                G.FillPolygon(myGradientBrush, pPntsSS)
                                myGradientBrush.Dispose()
                            Else

                                ' Xst and Zst already include the picture centre, so only the
                                ' shift is added here.
                                Dim pPntsS1 = New PointF(Xst(con, 1) + X_Post, Zst(con, 1) + Y_Post)
                                Dim pPntsS2 = New PointF(Xst(con, 3) + X_Post, Zst(con, 3) + Y_Post)
                                Dim pPntsS3 = New PointF(Xst(con, 4) + X_Post, Zst(con, 4) + Y_Post)
                                Dim pPntsS4 = New PointF(Xst(con, 2) + X_Post, Zst(con, 2) + Y_Post)

                                Dim pPntsSS() As PointF = New PointF() {pPntsS1, pPntsS2, pPntsS3, pPntsS4}
                                Dim myGradientBrush As New System.Drawing.Drawing2D.PathGradientBrush(pPntsSS)
                                If MeshChk.CallFrom = 1 Then
                                    If Math.Cos(AvgAng(0, 0, con)) >= 0 Then
                                        Zarea = Math.Abs(Math.Cos(AvgAng(0, 0, con)) * 220)
                                        myGradientBrush.CenterColor = Color.FromArgb(0, Zarea, Zarea)

                                        Dim myColors() As Color = New Color() {Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea), Color.FromArgb(0, Zarea, Zarea)}
                                        myGradientBrush.SurroundColors = myColors
                                    Else
                                        Zarea = Math.Abs(Math.Cos(AvgAng(0, 0, con)) * 110)
                                        myGradientBrush.CenterColor = Color.FromArgb(Zarea, Zarea, 0)

                                        Dim myColors() As Color = New Color() {Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0), Color.FromArgb(Zarea, Zarea, 0)}
                                        myGradientBrush.SurroundColors = myColors
                                    End If

                                ElseIf MeshChk.CallFrom = 2 Then
                                    myGradientBrush.CenterColor = Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3))
                                    Dim myColors() As Color = New Color() {Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, con, 1), ImCtr.PresColor(ImCtr.Bnum, con, 2), ImCtr.PresColor(ImCtr.Bnum, con, 3))}
                                    myGradientBrush.SurroundColors = myColors
                                End If

                                G.FillPolygon(myGradientBrush, pPntsSS)
                                myGradientBrush.Dispose()

                            End If
                        Next
                    Next

                Catch ex As Exception

                    ' Uses the same recovery as Hull_St: an exception lowers one rotation bar by 1
                    ' according to the selected view option.
                    If Rotation_Image.TopView.Checked Then
                        Rotation_Image.HScrollBarXRotation.Value = Rotation_Image.HScrollBarXRotation.Value - 1
                    ElseIf Rotation_Image.Side.Checked Then
                        Rotation_Image.HScrollBarYRotation.Value = Rotation_Image.HScrollBarYRotation.Value - 1
                    ElseIf Rotation_Image.Front.Checked Then
                        Rotation_Image.HScrollBarXRotation.Value = Rotation_Image.HScrollBarXRotation.Value - 1
                    ElseIf Rotation_Image.Random.Checked Then
                        Rotation_Image.HScrollBarZRotation.Value = Rotation_Image.HScrollBarZRotation.Value - 1
                    End If
                Finally

                End Try

            End If
        Next d
    End Sub
    Private Sub Hull_Pt_ORI(ByVal t, ByVal G, ByVal B, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)
    End Sub
    ''' <summary>
    ''' Each output coordinate is the point combined with the first three entries of one row of RM
    ''' (rows 0, 1 and 2 for X, Y and Z), plus that row's fourth entry. The result is returned
    ''' through the implicit function variable.
    ''' </summary>
    Private Function RotatePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As TDPoint
        ' Rotation point
        With RotatePoint
            .X = (X) * RM(0, 0) + (Y) * RM(0, 1) + (Z) * RM(0, 2) + RM(0, 3)
            .Y = (X) * RM(1, 0) + (Y) * RM(1, 1) + (Z) * RM(1, 2) + RM(1, 3)
            .Z = (X) * RM(2, 0) + (Y) * RM(2, 1) + (Z) * RM(2, 2) + RM(2, 3)
        End With

    End Function

    ''' <summary>
    ''' Adds 1 to the class counters N and NSlide on each call.
    ''' </summary>
    Private Sub Moving()
        N = N + 1
        NSlide = NSlide + 1
    End Sub

    ''' <summary>
    ''' Each tick only invalidates the picture, so all drawing happens in Picture_Paint with the
    ''' control values current at that moment.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Picture.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds ColorPnl for model 1. For CallFrom 1, each panel's colour comes from its unit normal,
    ''' mapping each component from the range -1 to 1 onto 255 down to 0. For CallFrom 2, the values
    ''' are copied from ImCtr.PresColor.
    ''' </summary>
    Private Sub Side_Random_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NorVecLength As Double
        ReDim ColorPnl(1, MeshChk.Panel(1, 0, 0), 3)
        If MeshChk.CallFrom = 1 Then

            For jj = 1 To MeshChk.Panel(1, 0, 0)
                ' NorVecLength is the Euclidean length of the normal; a zero length would divide
                ' by zero, so such panels get mid grey 128.
                NorVecLength = ((MeshChk.NorVec(1, jj, 1) ^ 2 + MeshChk.NorVec(1, jj, 2) ^ 2 + MeshChk.NorVec(1, jj, 3) ^ 2) ^ 0.5)
                If NorVecLength = 0 Then
                    ColorPnl(1, jj, 1) = 128
                    ColorPnl(1, jj, 2) = 128
                    ColorPnl(1, jj, 3) = 128
                Else
                    ' Each channel is 127.5 minus the normalised component times 127.5. A normal
                    ' (0, 0, 1) gives 127.5, 127.5 and 0, which are stored as 128, 128 and 0 after
                    ' rounding to Integer.
                    ColorPnl(1, jj, 1) = 255 / 2 - MeshChk.NorVec(1, jj, 1) / NorVecLength * (255 / 2)
                    ColorPnl(1, jj, 2) = 255 / 2 - MeshChk.NorVec(1, jj, 2) / NorVecLength * (255 / 2)
                    ColorPnl(1, jj, 3) = 255 / 2 - MeshChk.NorVec(1, jj, 3) / NorVecLength * (255 / 2)
                End If
                ' Caps each channel at 255.
                If ColorPnl(1, jj, 1) > 255 Then ColorPnl(1, jj, 1) = 255
                If ColorPnl(1, jj, 2) > 255 Then ColorPnl(1, jj, 2) = 255
                If ColorPnl(1, jj, 3) > 255 Then ColorPnl(1, jj, 3) = 255
            Next jj
        ElseIf MeshChk.CallFrom = 2 Then
            ' PresColor(Bnum, 0, 0) gives the last panel index copied. ColorPnl was sized from
            ' model 1's panel count, so that count must not be smaller than this one.
            For zz = 1 To ImCtr.PresColor(ImCtr.Bnum, 0, 0)
                ColorPnl(1, zz, 1) = ImCtr.PresColor(ImCtr.Bnum, zz, 1)
                ColorPnl(1, zz, 2) = ImCtr.PresColor(ImCtr.Bnum, zz, 2)
                ColorPnl(1, zz, 3) = ImCtr.PresColor(ImCtr.Bnum, zz, 3)

            Next zz
        End If
    End Sub
End Class

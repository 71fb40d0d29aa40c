' Renders two kinds of picture onto a new transparent bitmap and shows it in the form's Picture
' box. PlotWaveAmp maps the flat panel mesh held by RadWav to pixels around the box centre. It
' shades each four-corner panel with yellow gradients taken from RadWav.WampCol, then paints a
' black band between an 18-point outline and its mirror image. MotionAnim walks each model in
' MeshChk and calls Hull_St1 and then Hull_Pt1 for it: the first transforms the model's nodes and
' leaves corner positions and depth keys in the shared fields avgZ, order, Xst and Zst, and the
' second adds a mirrored copy, sorts both sets by depth key and fills them in that order.
' MotionAnim also writes its bitmap to ImCtr.FileName.
Option Explicit On
Option Strict Off
Imports System
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Windows
Imports System.Threading.Thread
Public Class RadWavePlot

    ''' <summary>
    ''' Holds the MathPic built most recently; because it is typed Object and Option Strict is Off,
    ''' MatrixBuild is bound at run time.
    ''' </summary>
    Dim obj As Object
    Dim N As Integer 'Number of triangles
    Dim NSlide As Integer, XSkala As Single 'Shape parameters
    Public XPointer As Integer, YPointer As Integer ' Variables storing mouse coordinates
    ''' <summary>
    ''' Receives RotatePoint's result for the node being transformed and is overwritten for every
    ''' node.
    ''' </summary>
    Dim RotPoint As TDPoint 'Variable storing rotate coordinates
    ''' <summary>
    ''' Offset added to every drawn point. PlotWaveAmp sets it to the centre of Picture, while
    ''' MotionAnim sets it to zero because Hull_St1 and Hull_Pt1 already add half the box size.
    ''' </summary>
    Dim X_Post As Integer, Y_Post As Integer ' Variables storing mouse coordinates

    Private ColorPnl As Integer(,,)

    ''' <summary>
    ''' Shared by Hull_St1 and Hull_Pt1 for one model. For P panels, avgZ and order have slots 1..P
    ''' for the original panels and P+1..2P for their mirrored copies, while Xst and Zst hold the
    ''' screen x and y of each original panel's four corners.
    ''' </summary>
    Private avgZ(), Xst(,), Zst(,) As Double
    Private order() As Integer

    Public Sub PlotWaveAmp()
        Dim Back = New Bitmap(Picture.Width, Picture.Height)
        Back.MakeTransparent()
        Dim g As Graphics

        g = Graphics.FromImage(Back)
        ' SourceCopy makes each fill replace the pixels under it, alpha included, instead of
        ' blending, so a later polygon fully covers an earlier one where they overlap.
        g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        g.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        Dim K As Integer

        With Me.Picture
            Dim GridZoom As Single = Picture.Height / 1
            Dim XYZskala As Single = 0.8
            X_Post = Picture.Width / 2
            Y_Post = Picture.Height / 2

            K = 0
            Hull_St(K, g, Picture, 0, 0, 0, GridZoom, XYZskala, 1)
        End With

        g.Dispose()
        Me.Picture.Image = Back
        Picture.Image = Back
    End Sub

    Private Sub Hull_St(ByVal t, ByVal g, ByVal b, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)

        Dim FMax As Double
        ' FMax is the larger model extent, so dividing by it puts every coordinate within plus or
        ' minus one before scaling to pixels.
        If RadWav.Length > RadWav.Width Then
            FMax = RadWav.Length
        Else
            FMax = RadWav.Width

        End If

        Dim ImageSkala As Double
        ' ImageSkala is half the shorter side of the box. For example, on a 400 by 300 box it is
        ' 150 and X_Post is 200, so a node at X = FMax/2 lands at 200 - 75 = 125.
        If Picture.Width < Picture.Height Then
            ImageSkala = Picture.Width / 2
        Else
            ImageSkala = Picture.Height / 2
        End If

        Dim XST, XEND, ZST, ZEND As Double


        Try
            Dim n1 As Integer
            n1 = 1
            ' Panel(1,0,0) holds the panel count and Panel(1,K,1..4) the node numbers of panel K's
            ' corners; a count of zero skips the loop.
            For K = 1 To RadWav.Panel(n1, 0, 0)
                ' Subtracting from the centre flips both axes, so positive X goes left and
                ' positive Y goes up on screen; Floor snaps each corner to a whole pixel.
                Dim PtA As New Drawing.PointF(Math.Floor(X_Post - RadWav.X(n1, RadWav.Panel(n1, K, 1)) / FMax * ImageSkala), Math.Floor(Y_Post - RadWav.Y(n1, RadWav.Panel(n1, K, 1)) / FMax * ImageSkala))
                Dim PtB As New Drawing.PointF(Math.Floor(X_Post - RadWav.X(n1, RadWav.Panel(n1, K, 3)) / FMax * ImageSkala), Math.Floor(Y_Post - RadWav.Y(n1, RadWav.Panel(n1, K, 3)) / FMax * ImageSkala))
                Dim PtC As New Drawing.PointF(Math.Floor(X_Post - RadWav.X(n1, RadWav.Panel(n1, K, 4)) / FMax * ImageSkala), Math.Floor(Y_Post - RadWav.Y(n1, RadWav.Panel(n1, K, 4)) / FMax * ImageSkala))
                Dim PtD As New Drawing.PointF(Math.Floor(X_Post - RadWav.X(n1, RadWav.Panel(n1, K, 2)) / FMax * ImageSkala), Math.Floor(Y_Post - RadWav.Y(n1, RadWav.Panel(n1, K, 2)) / FMax * ImageSkala))

                ' The outline visits the stored corners in the order 1, 3, 4, 2, and the same
                ' order is used for the corner colours below.
                Dim Clr1 As New Drawing.Drawing2D.PathGradientBrush( _
                              New Drawing.PointF() {PtA, PtB, PtC, PtD})
                ' Red and green take the same value and blue is zero, so shades run from black at
                ' 0 to yellow at 255. Color.FromArgb throws for values outside 0 to 255, and the
                ' Catch then ends drawing with the panels done so far kept.
                Clr1.CenterColor = Color.FromArgb(RadWav.WampCol(2, K, 1), RadWav.WampCol(2, K, 1), 0)
                Dim colors() As Color = {Color.FromArgb(RadWav.WampCol(1, RadWav.Panel(n1, K, 1), 1), RadWav.WampCol(1, RadWav.Panel(n1, K, 1), 1), 0), Color.FromArgb(RadWav.WampCol(1, RadWav.Panel(n1, K, 3), 1), RadWav.WampCol(1, RadWav.Panel(n1, K, 3), 1), 0), Color.FromArgb(RadWav.WampCol(1, RadWav.Panel(n1, K, 4), 1), RadWav.WampCol(1, RadWav.Panel(n1, K, 4), 1), 0), Color.FromArgb(RadWav.WampCol(1, RadWav.Panel(n1, K, 2), 1), RadWav.WampCol(1, RadWav.Panel(n1, K, 2), 1), 0)}
                Clr1.SurroundColors = colors


                g.FillPolygon(Clr1, New PointF() {PtA, PtB, PtC, PtD})
                Clr1.Dispose()


            Next

            ' Needs points 1 to 18 in row 2 of RadWav.X and RadWav.Y. Each step joins point K to
            ' K+1 and to the same two points with Y negated, so the 17 quads cover the band
            ' between the outline and its reflection across the horizontal line through Y_Post.
            For K = 1 To 17
                Dim PtA As New Drawing.PointF(X_Post - RadWav.X(2, K) / FMax * ImageSkala, Y_Post - RadWav.Y(2, K) / FMax * ImageSkala)
                Dim PtB As New Drawing.PointF(X_Post - RadWav.X(2, (K + 1)) / FMax * ImageSkala, Y_Post - RadWav.Y(2, (K + 1)) / FMax * ImageSkala)
                Dim PtC As New Drawing.PointF(X_Post - RadWav.X(2, (K + 1)) / FMax * ImageSkala, Y_Post - RadWav.Y(2, (K + 1)) * (-1) / FMax * ImageSkala)
                Dim PtD As New Drawing.PointF(X_Post - RadWav.X(2, K) / FMax * ImageSkala, Y_Post - RadWav.Y(2, K) * (-1) / FMax * ImageSkala)

                Dim Clr1 As New Drawing.Drawing2D.PathGradientBrush( _
                              New Drawing.PointF() {PtA, PtB, PtC, PtD})
                ' With centre and corners all black, the gradient brush acts as a solid black fill
                ' that overwrites the panels beneath it.
                Clr1.CenterColor = Color.FromArgb(0, 0, 0)
                Dim colors() As Color = {Color.FromArgb(0, 0, 0), Color.FromArgb(0, 0, 0), Color.FromArgb(0, 0, 0), Color.FromArgb(0, 0, 0)}
                Clr1.SurroundColors = colors


                g.FillPolygon(Clr1, New PointF() {PtA, PtB, PtC, PtD})
                Clr1.Dispose()

            Next
            Exit Sub
        Catch ex As Exception
            ' Any exception ends the sub quietly, and PlotWaveAmp still shows whatever was drawn
            ' before it.
            Exit Sub
        Finally

        End Try
    End Sub

    'Reflector mesh plot animation
    ' *************************************************************************************************************
    Public Sub MotionAnim()


        Dim Back = New Bitmap(Picture.Width, Picture.Height)
        Back.MakeTransparent()

        Dim g As Graphics

        g = Graphics.FromImage(Back)
        g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        g.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        With Me.Picture
            ' GridZoom times XYZskala converts model units to pixels. For example, a 400 pixel
            ' high box with MeshChk.Length 2 gives 200 x 0.5 = 100 pixels per unit. The callees
            ' receive these two values in swapped positions but only use their product.
            Dim GridZoom As Single = (Picture.Height / MeshChk.Length)
            ' Motion scale 
            Dim XYZskala As Single = 0.5
            ' Mouse position x coordinate
            X_Post = 0
            ' Mouse position y coordinate
            Y_Post = 0

            'This loop draws each reflector mesh bottom to top, first strip to last
            For K1 = 1 To MeshChk.TotModel
                'Calling for dome of each strip for each Image reflector
                Hull_St1(K1, g, Picture, 0, 0, 0, GridZoom, XYZskala, 0)
                'Calling for panel of each strip for each Image reflector
                Hull_Pt1(K1, g, Picture, 0, 0, 0, GridZoom, XYZskala, 0)
            Next
        End With

        g.Dispose()
        Me.Picture.Image = Back
        ' The same bitmap that is on screen is written to ImCtr.FileName on every call, through a
        ' file stream so that the path is taken as the program's other files are.
        Using Frame As New IO.FileStream(ImCtr.FileName, IO.FileMode.Create)
            Back.Save(Frame, Back.RawFormat)
        End Using

    End Sub
    ' *************************************************************************************************************

    'TotModel is Number of Images
    Private Sub Hull_St1(ByVal t, ByVal g, _
 ByVal b, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)


        ' Transforms every node of model t to screen space and fills the shared avgZ, order, Xst
        ' and Zst for the original panels. Hull_Pt1 reads these fields, so this must run first for
        ' the same t.
        Dim x, y, z, r, Str1, Str2, t1, t2, t3, X11, X12, X21, X22 As Double
        'Converting degree to radian

        Dim AngRotX As Double = (XRotate * 3.141592653589793) / (180)
        Dim AngRotY As Double = (YRotate * 3.141592653589793) / (180)
        Dim AngRotZ As Double = (ZRotate * 3.141592653589793) / (180)
        'Assign initial angle to all images counted from t
        XRotate = (45 + XRotate + N) * 3.141592653589793 / 180
        ' With zero inputs and N = 0, the view angles are 45, 25 and 15 degrees, which are about
        ' 0.785, 0.436 and 0.262 radians, and they are handed to MatrixBuild.
        YRotate = (25 + YRotate + N) * 3.141592653589793 / 180
        ZRotate = (15 + ZRotate + N) * 3.141592653589793 / 180
        Dim BRX(,,), BRY(,,), BRZ(,,) As Single
        ' The node axis is sized by MeshChk.X(0,0), so model t's node count in MeshChk.X(t,0) must
        ' not exceed it. There is no Try here, so an out-of-range index escapes through
        ' MotionAnim.
        ReDim BRX(1, 1, MeshChk.X(0, 0))
        ReDim BRY(1, 1, MeshChk.X(0, 0))
        ReDim BRZ(1, 1, MeshChk.X(0, 0))
        Dim ix(40, 40), iy(40, 40), iz(40, 40) As Single


        'Applying Matrix for rotation and scaling on each image of each strip
        For c As Integer = 0 To 0
            ' The c and n1 loops run once each, so only slot 0 of the first two dimensions is
            ' written.
            For n1 As Integer = 0 To 0

                For w = 1 To MeshChk.X(t, 0)
                    'Assigning x, y and z
                    x = MeshChk.X(t, w)
                    y = MeshChk.Y(t, w)
                    z = MeshChk.Z(t, w)

                    ' Each rotation converts a coordinate pair to angle and radius, adds the turn
                    ' and converts back. For example, x = 1, z = 0 with RotVal(2) = pi/2 gives t1
                    ' = 0, r = 1, then x = 0 and z = 1.
                    t1 = Atan2(z, x)
                    r = (x ^ 2 + z ^ 2) ^ 0.5
                    x = r * Cos(t1 + ImCtr.RotVal(2))
                    z = r * Sin(t1 + ImCtr.RotVal(2))
                    t1 = Atan2(z, y)
                    r = (y ^ 2 + z ^ 2) ^ 0.5
                    y = r * Cos(t1 + ImCtr.RotVal(1))
                    z = r * Sin(t1 + ImCtr.RotVal(1))

                    ' The turns happen in the x-z, y-z and x-y planes in that order, and changing
                    ' the order changes the result because rotations do not commute.
                    t1 = Atan2(y, x)
                    r = (y ^ 2 + x ^ 2) ^ 0.5
                    x = r * Cos(t1 + ImCtr.RotVal(3))
                    y = r * Sin(t1 + ImCtr.RotVal(3))

                    'Moving the reflector to the focus
                    x += ImCtr.MoveVal(1)
                    ' The move is added after the model's own turns, so MoveVal shifts along the
                    ' fixed axes rather than the turned ones.
                    y += ImCtr.MoveVal(2)
                    z += ImCtr.MoveVal(3)


                    'Locating the reflector center to the geometry center through rotation and appropriate     size
                    BRX(c, 0, w) = GridZoom * XYZskala * x
                    BRY(c, 0, w) = GridZoom * XYZskala * y
                    BRZ(c, 0, w) = GridZoom * XYZskala * z


                    obj = New MathPic
                    ' The same view angles are rebuilt for every node just before RotatePoint uses
                    ' the matrix.
                    obj.MatrixBuild(XRotate, YRotate, ZRotate)
                    RotPoint = RotatePoint(BRX(c, 0, w), BRY(c, 0, w), BRZ(c, 0, w))
                    ' X is shifted by half the width, and Y and Z by half the height; Z becomes
                    ' the screen y, so the model is centred in the box.
                    BRX(c, 0, w) = RotPoint.X + b.Width / 2
                    BRY(c, 0, w) = RotPoint.Y + b.Height / 2
                    BRZ(c, 0, w) = RotPoint.Z + b.Height / 2

                Next
            Next
            ' ReDim discards the previous model's keys. It sizes the arrays to 2P + 1 so that
            ' Hull_Pt1 can fill slots P+1 to 2P without resizing.
            ReDim avgZ(MeshChk.Panel(t, 0, 0) * 2)
            ReDim order(MeshChk.Panel(t, 0, 0) * 2)
            For i1 As Integer = 1 To MeshChk.Panel(t, 0, 0)
                ' X and Z become screen coordinates, so the rotated Y serves as depth, and the key
                ' is the mean of the four corners.
                avgZ(i1) = (BRY(c, 0, MeshChk.Panel(t, i1, 1)) + BRY(c, 0, MeshChk.Panel(t, i1, 2)) + BRY(c, 0, MeshChk.Panel(t, i1, 3)) + BRY(c, 0, MeshChk.Panel(t, i1, 4))) / 4

                order(i1) = i1

            Next
            ReDim Xst(MeshChk.Panel(t, 0, 0), 4)
            ReDim Zst(MeshChk.Panel(t, 0, 0), 4)

            For i1 As Integer = 0 To 0
                For j1 As Integer = 1 To MeshChk.Panel(t, 0, 0)
                    For z1 As Integer = 1 To 4
                        Xst(j1, z1) = BRX(c, i1, MeshChk.Panel(t, j1, z1))
                        Zst(j1, z1) = BRZ(c, i1, MeshChk.Panel(t, j1, z1))
                    Next

                Next
            Next
        Next

    End Sub

    Private Sub Hull_Pt1(ByVal t, ByVal g, _
 ByVal b, ByVal XRotate, ByVal YRotate, ByVal ZRotate, ByVal XYZskala, ByVal GridZoom, ByVal N)

        ' Repeats Hull_St1's transform on a copy of model t with Y negated, then sorts the
        ' original and mirrored panels together by depth key and fills them.
        Dim x, y, z, r, Str1, Str2, t1, t2 As Double
        Dim AngRotX As Double = (XRotate * 3.141592653589793) / (180)
        Dim AngRotY As Double = (YRotate * 3.141592653589793) / (180)
        Dim AngRotZ As Double = (ZRotate * 3.141592653589793) / (180)

        XRotate = (45 + XRotate + N) * 3.141592653589793 / 180
        YRotate = (25 + YRotate + N) * 3.141592653589793 / 180
        ZRotate = (15 + ZRotate + N) * 3.141592653589793 / 180

        Dim TRX(,,), [TRY](,,), TRZ(,,) As Single
        ReDim TRX(1, 1, MeshChk.X(0, 0))
        ReDim [TRY](1, 1, MeshChk.X(0, 0))
        ReDim TRZ(1, 1, MeshChk.X(0, 0))

        For c As Integer = 0 To 0
            For n1 As Integer = 0 To 0

                For w = 1 To MeshChk.X(t, 0)
                    x = MeshChk.X(t, w)
                    ' Negating Y before any turn mirrors the model across its x-z plane.
                    y = -MeshChk.Y(t, w)
                    z = MeshChk.Z(t, w)

                    'Same as above coordinate transformation
                    t1 = Atan2(z, x)
                    r = (x ^ 2 + z ^ 2) ^ 0.5
                    x = r * Cos(t1 + ImCtr.RotVal(2))
                    z = r * Sin(t1 + ImCtr.RotVal(2))

                    t1 = Atan2(z, y)
                    r = (y ^ 2 + z ^ 2) ^ 0.5
                    y = r * Cos(t1 + ImCtr.RotVal(1))
                    z = r * Sin(t1 + ImCtr.RotVal(1))

                    t1 = Atan2(y, x)
                    r = (y ^ 2 + x ^ 2) ^ 0.5
                    x = r * Cos(t1 + ImCtr.RotVal(3))
                    y = r * Sin(t1 + ImCtr.RotVal(3))

                    'Same as above translate
                    x += ImCtr.MoveVal(1)
                    y += ImCtr.MoveVal(2)
                    z += ImCtr.MoveVal(3)

                    TRX(c, 0, w) = GridZoom * XYZskala * x
                    [TRY](c, 0, w) = GridZoom * XYZskala * y
                    TRZ(c, 0, w) = GridZoom * XYZskala * z

                    'Locating the reflector center to the geometry center through rotation and appropriate     size

                    obj = New MathPic
                    obj.MatrixBuild(XRotate, YRotate, ZRotate)

                    'Same as above RotatePoint
                    RotPoint = RotatePoint(TRX(c, 0, w), [TRY](c, 0, w), TRZ(c, 0, w))
                    TRX(c, 0, w) = RotPoint.X + b.Width / 2
                    [TRY](c, 0, w) = RotPoint.Y + b.Height / 2
                    TRZ(c, 0, w) = RotPoint.Z + b.Height / 2


                Next

            Next
            'Sorting panels according to their average z values
            Dim mm As Double = 0
            For i1 As Integer = 0 To 0
                For j1 = 1 To MeshChk.X(t, 0)
                    If mm < TRZ(c, i1, j1) Then
                        mm = TRZ(c, i1, j1)
                    End If
                Next
            Next
            ' Mirrored panels take keys P+1 to 2P. For example, with P = 10, slot k = 11 belongs
            ' to mirrored panel m = 1.
            For k As Integer = 1 + MeshChk.Panel(t, 0, 0) To MeshChk.Panel(t, 0, 0) * 2

                Dim m As Integer = k - MeshChk.Panel(t, 0, 0)
                avgZ(k) = ([TRY](c, 0, MeshChk.Panel(t, m, 1)) + [TRY](c, 0, MeshChk.Panel(t, m, 2)) + [TRY](c, 0, MeshChk.Panel(t, m, 3)) + [TRY](c, 0, MeshChk.Panel(t, m, 4))) / 4
                order(k) = k
            Next
            Dim id() As Integer
            ReDim id(4)
            ' An exception here stops drawing the rest of this model, but MotionAnim goes on to
            ' the next model.
            Try
                Dim indx As Integer
                Dim res As Double
                ' A selection sort puts the largest keys first and moves order along with them.
                ' For example, keys 5, 9, 2 for panels 1, 2, 3 give the drawing order 2, 1, 3. The
                ' cost grows with the square of 2P.
                For k As Integer = 1 To MeshChk.Panel(t, 0, 0) * 2
                    indx = k
                    For j As Integer = k + 1 To MeshChk.Panel(t, 0, 0) * 2
                        If avgZ(j) > avgZ(indx) Then
                            indx = j
                        End If

                    Next
                    If indx <> k Then
                        res = avgZ(k)
                        avgZ(k) = avgZ(indx)
                        avgZ(indx) = res
                        ' res is a Double, so the order value passes through it and converts back
                        ' to Integer on assignment.
                        res = order(k)
                        order(k) = order(indx)
                        order(indx) = res
                    End If

                Next

                For i1 As Integer = 0 To 0
                    For j1 As Integer = 1 To MeshChk.Panel(t, 0, 0) * 2
                        Dim k As Integer = order(j1)
                        ' An entry above P is a mirrored panel: it is drawn from TRX and TRZ and
                        ' coloured like original panel k - P. Otherwise the corners come from
                        ' Hull_St1's Xst and Zst.
                        If k > MeshChk.Panel(t, 0, 0) Then
                            Dim j As Integer = (k - MeshChk.Panel(t, 0, 0))
                            Dim PtA As New Drawing.PointF(TRX(c, i1, MeshChk.Panel(t, j, 1)) + X_Post, TRZ(c, i1, MeshChk.Panel(t, j, 1)) + Y_Post)
                            Dim PtB As New Drawing.PointF(TRX(c, i1, MeshChk.Panel(t, j, 3)) + X_Post, TRZ(c, i1, MeshChk.Panel(t, j, 3)) + Y_Post)
                            Dim PtC As New Drawing.PointF(TRX(c, i1, MeshChk.Panel(t, j, 4)) + X_Post, TRZ(c, i1, MeshChk.Panel(t, j, 4)) + Y_Post)
                            Dim PtD As New Drawing.PointF(TRX(c, i1, MeshChk.Panel(t, j, 2)) + X_Post, TRZ(c, i1, MeshChk.Panel(t, j, 2)) + Y_Post)

                            Dim Clr1 As New Drawing.Drawing2D.PathGradientBrush( _
                                                                   New Drawing.PointF() {PtA, PtB, PtC, PtD})
                            ' PresColor(Bnum, panel, 1..3) supplies red, green and blue, and all
                            ' four corners match the centre, so each panel is a solid fill.
                            Clr1.CenterColor = Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, j, 1), ImCtr.PresColor(ImCtr.Bnum, j, 2), ImCtr.PresColor(ImCtr.Bnum, j, 3))
                            Dim colors() As Color = {Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, j, 1), ImCtr.PresColor(ImCtr.Bnum, j, 2), ImCtr.PresColor(ImCtr.Bnum, j, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, j, 1), ImCtr.PresColor(ImCtr.Bnum, j, 2), ImCtr.PresColor(ImCtr.Bnum, j, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, j, 1), ImCtr.PresColor(ImCtr.Bnum, j, 2), ImCtr.PresColor(ImCtr.Bnum, j, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, j, 1), ImCtr.PresColor(ImCtr.Bnum, j, 2), ImCtr.PresColor(ImCtr.Bnum, j, 3))}
                            Clr1.SurroundColors = colors

                            g.FillPolygon(Clr1, New PointF() {PtA, PtB, PtC, PtD})
                            Clr1.Dispose()

                        Else
                            ' X_Post and Y_Post are zero here, because Hull_St1 already centred
                            ' these corners.
                            Dim PtA As New Drawing.PointF(Xst(k, 1) + X_Post, Zst(k, 1) + Y_Post)
                            Dim PtB As New Drawing.PointF(Xst(k, 3) + X_Post, Zst(k, 3) + Y_Post)
                            Dim PtC As New Drawing.PointF(Xst(k, 4) + X_Post, Zst(k, 4) + Y_Post)
                            Dim PtD As New Drawing.PointF(Xst(k, 2) + X_Post, Zst(k, 2) + Y_Post)
                            Dim Clr1 As New Drawing.Drawing2D.PathGradientBrush( _
                        New Drawing.PointF() {PtA, PtB, PtC, PtD})
                            Clr1.CenterColor = Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, k, 1), ImCtr.PresColor(ImCtr.Bnum, k, 2), ImCtr.PresColor(ImCtr.Bnum, k, 3))
                            Dim colors() As Color = {Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, k, 1), ImCtr.PresColor(ImCtr.Bnum, k, 2), ImCtr.PresColor(ImCtr.Bnum, k, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, k, 1), ImCtr.PresColor(ImCtr.Bnum, k, 2), ImCtr.PresColor(ImCtr.Bnum, k, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, k, 1), ImCtr.PresColor(ImCtr.Bnum, k, 2), ImCtr.PresColor(ImCtr.Bnum, k, 3)), Color.FromArgb(ImCtr.PresColor(ImCtr.Bnum, k, 1), ImCtr.PresColor(ImCtr.Bnum, k, 2), ImCtr.PresColor(ImCtr.Bnum, k, 3))}
                            Clr1.SurroundColors = colors

                            g.FillPolygon(Clr1, New PointF() {PtA, PtB, PtC, PtD})
                            Clr1.Dispose()

                        End If

                    Next j1
                Next

            Catch ex As Exception
            Finally

            End Try
        Next
    End Sub

    'Translate coordinates to center of reflector
    Private Function RotatePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As TDPoint
        ' Rotate in X, Y, Z loops - respectively

        RotatePoint.X = X * RM(0, 0) + Y * RM(0, 1) + Z * RM(0, 2) + RM(0, 3)
        ' Each output is one row of RM applied to (X, Y, Z, 1), meaning three products plus the
        ' row's fourth entry as an offset, and it is returned through the function name.
        RotatePoint.Y = X * RM(1, 0) + Y * RM(1, 1) + Z * RM(1, 2) + RM(1, 3)
        RotatePoint.Z = X * RM(2, 0) + Y * RM(2, 1) + Z * RM(2, 2) + RM(2, 3)
    End Function

    Private Sub RadWavePlot_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing and loading this form both stop Execution_Result.Timer1, and this class never
        ' starts it.
        Execution_Result.Timer1.Stop()
    End Sub

    Private Sub RadWavePlot_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Execution_Result.Timer1.Stop()
    End Sub
End Class

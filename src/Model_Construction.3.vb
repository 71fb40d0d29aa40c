' This code fills a two-column list view, switches a group of data inputs on or off, and draws a
' line model into a bitmap that is shown in the MainFormDraw picture box. DrawModel_MainForm sets
' up a transparent bitmap the size of the box, then has Hull_St and Hull_Pt draw on the same
' Graphics before the image is swapped. Hull_St reads the shared point arrays XQ, YQ and ZQ and
' the index table L, whose counts are held in element 0 of XQ and XP.
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form


    Private Sub Header_FileList(ByVal View0)

        Dim TNDT, I As Integer

        TNDT = 1
        ' TNDT is the last index, so each array holds two entries, 0 and 1, one per column.
        ReDim Headers(TNDT), TagName(TNDT), TagPosition(TNDT), TagWidth(TNDT)

        Headers(0) = "Model No"
        TagWidth(0) = 100
        TagPosition(0) = HorizontalAlignment.Left
        TagName(0) = "string"

        Headers(1) = "Model Type"
        TagWidth(1) = 200
        TagPosition(1) = HorizontalAlignment.Left
        TagName(1) = "string"

        With View0
            .View = View.Details

            For I = 0 To TNDT
                .Columns.Add(Headers(I), TagWidth(I), TagPosition(I))
                ' Each column's Tag holds the type text set above, "string" for both columns.
                .Columns(I).Tag = TagName(I)
            Next
        End With
    End Sub

    Private Sub Btm_CloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btm_CloseForm.Click
        Me.Close()
    End Sub

    Private Sub EXP_DATA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EXP_DATA.CheckedChanged

        ' Exactly one of update_hydrosta and modify_hydrosta is enabled at a time; update goes
        ' with the enabled inputs.
        If EXP_DATA.Checked = True Then

            EXP_CB.Enabled = True
            EXP_CW.Enabled = True
            EXP_KXX.Enabled = True
            EXP_KYY.Enabled = True
            EXP_KZZ.Enabled = True
            EXP_GML.Enabled = True
            EXP_GMT.Enabled = True
            EXP_Len.Enabled = True
            EXP_BRD.Enabled = True
            Exp_Vol.Enabled = True
            EXP_WAREA.Enabled = True

            update_hydrosta.Enabled = True
            modify_hydrosta.Enabled = False
        Else
            EXP_CB.Enabled = False
            EXP_CW.Enabled = False
            EXP_KXX.Enabled = False
            EXP_KYY.Enabled = False
            EXP_KZZ.Enabled = False
            EXP_GML.Enabled = False
            EXP_GMT.Enabled = False
            EXP_Len.Enabled = False
            EXP_BRD.Enabled = False
            Exp_Vol.Enabled = False
            EXP_WAREA.Enabled = False

            update_hydrosta.Enabled = False
            modify_hydrosta.Enabled = True
        End If
    End Sub
    Private Sub DrawModel_MainForm()
        Dim bmap As New Bitmap(MainFormDraw.Width, MainFormDraw.Height)
        bmap.MakeTransparent()
        Dim g As Graphics = Graphics.FromImage(bmap)
        ' SourceCopy writes pixels as they are, alpha included, instead of blending them with the
        ' transparent background.
        g.CompositingMode = CompositingMode.SourceCopy
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        g.CompositingQuality = CompositingQuality.HighQuality
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' XYZskala is the box height and GridZoom is 0.8, so for a 400 px tall box each model
        ' coordinate is multiplied by 320.
        Hull_St(0, g, MainFormDraw, , , , CSng(MainFormDraw.Height / 1.0#), 0.8!)

        Hull_Pt(0, g, MainFormDraw, , , , CSng(MainFormDraw.Height / 1.0#), 0.8!)

        g.Dispose()

        Dim oldImage As Image = MainFormDraw.Image
        MainFormDraw.Image = bmap
        ' The old image is disposed only after the new one is assigned, so the box never holds a
        ' disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()

    End Sub
    Private Sub MainFormDraw_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainFormDraw.ClientSizeChanged
        ' The bitmap is stretched to the new size rather than redrawn.
        MainFormDraw.SizeMode = PictureBoxSizeMode.StretchImage

    End Sub
#Region "Ploting Fungsion"
    Private Sub Hull_St(t, g, b, Optional ByVal XRotate = 0, _
        Optional ByVal YRotate = 0, _
        Optional ByVal ZRotate = 0, _
        Optional ByVal XYZskala = 1.0#, _
        Optional ByVal GridZoom = 1.0#)
        ' Each angle gets a fixed base added and is turned into radians: with XRotate 0, 45 * PI /
        ' 180 gives about 0.785.
        XRotate = (45 + XRotate) * PI / 180
        YRotate = (25 + YRotate) * PI / 180
        ZRotate = (15 + ZRotate) * PI / 180

        Dim X3d(,,) As Single, Y3d(,,) As Single, Z3d(,,) As Single, L3dT(,) As Single, L3dC(,) As Single, Di3d(,) As Single

        'create this every time to be sure zeroed
        ReDim X3d(1, 1, XQ(0)), Y3d(1, 1, XQ(0)), Z3d(1, 1, XQ(0)), Di3d(40, 40), _
            L3dC(40, 40), L3dT(40, 40)
        ' draw initial contour
        Dim x As Double, y As Integer, z As Integer, CC As Double

        ' The y and z loops each run only once, at index 0; points run from 1 to XQ(0), and slot 0
        ' is left unused.
        For y = 0 To 0
            For x = 1 To XQ(0)

                X3d(y, 0, x) = GridZoom * XYZskala * XQ(x)
                Y3d(y, 0, x) = GridZoom * XYZskala * YQ(x)
                Z3d(y, 0, x) = GridZoom * XYZskala * ZQ(x)

                obj = New MathPic
                ' The rotation matrix is built from the three angles before RotatePoint is called
                ' on the scaled point.
                obj.MatrixBuild(XRotate, YRotate, ZRotate)

                RotPoint = RotatePoint(X3d(y, 0, x), Y3d(y, 0, x), Z3d(y, 0, x))

                ' After rotation each point is moved to the centre of the box; Z is offset by half
                ' the height because it becomes the vertical screen axis.
                X3d(y, 0, x) = RotPoint.X + b.Width / 2
                Y3d(y, 0, x) = RotPoint.Y + b.Height / 2
                Z3d(y, 0, x) = RotPoint.Z + b.Height / 2
            Next x

            For z = 0 To 0
                For CC = 1 To XP(0)
                    Dim myBrush As New SolidBrush(Color.Blue)
                    Dim Myline As New Pen(myBrush)
                    Dim StartPoint1, EndPoint1 As PointF
                    Dim qPoints1() As System.Drawing.PointF

                    ' Only X and Z are plotted, so the rotated Y value is not used for drawing.
                    StartPoint1 = New PointF(X3d(y, z, L(CC, 1)), Z3d(y, z, L(CC, 1)))
                    EndPoint1 = New PointF(X3d(y, z, L(CC, 2)), Z3d(y, z, L(CC, 2)))

                    qPoints1 = New PointF() {StartPoint1, EndPoint1}
                    ' A two-point polygon is drawn as a single line. The four calls join the
                    ' corners held in L(CC, 1) to L(CC, 4) in the order 1-2, 2-4, 4-3, 3-1, which
                    ' closes a four-sided outline.
                    g.DrawPolygon(Myline, qPoints1)

                    StartPoint1 = New PointF(X3d(y, z, L(CC, 2)), Z3d(y, z, L(CC, 2)))
                    EndPoint1 = New PointF(X3d(y, z, L(CC, 4)), Z3d(y, z, L(CC, 4)))

                    qPoints1 = New PointF() {StartPoint1, EndPoint1}
                    g.DrawPolygon(Myline, qPoints1)

                    StartPoint1 = New PointF(X3d(y, z, L(CC, 1)), Z3d(y, z, L(CC, 1)))
                    EndPoint1 = New PointF(X3d(y, z, L(CC, 3)), Z3d(y, z, L(CC, 3)))

                    qPoints1 = New PointF() {StartPoint1, EndPoint1}
                    g.DrawPolygon(Myline, qPoints1)

                    StartPoint1 = New PointF(X3d(y, z, L(CC, 3)), Z3d(y, z, L(CC, 3)))
                    EndPoint1 = New PointF(X3d(y, z, L(CC, 4)), Z3d(y, z, L(CC, 4)))

                    qPoints1 = New PointF() {StartPoint1, EndPoint1}
                    g.DrawPolygon(Myline, qPoints1)
                    Myline.Dispose()
                    myBrush.Dispose()
                Next
            Next
        Next y
    End Sub
#End Region

End Class

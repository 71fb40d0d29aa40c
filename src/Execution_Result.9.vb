' Loads a model's MeshInfor text file into MeshChk's node, panel and normal arrays, then either
' opens the rotating mesh view or starts RadWavePlot's motion animation, depending on
' ImCtr.ImageVideo. A timer separately cycles RadWavePlot's picture through numbered JPEG frames
' in the same model folder.
Imports System.IO
Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    Private Sub ReadMesh()
        Dim Bnum As Integer = ImCtr.Bnum
        Dim Fn As String = FolderAdd & "\Model_" & Bnum & "\MeshInfor"
        Dim objReader As New System.IO.StreamReader(Fn)
        Dim AllString As String = objReader.ReadToEnd()
        objReader.Close()
        ' The file is split only on carriage returns, so any line feed stays at the start of the
        ' next line and is dropped later by the whitespace Split.
        Dim szArray() As String = AllString.Split(Chr(13))
        Dim g() As String
        Dim i, j As Integer
        Dim Nodes, Panels, Normals As Integer
        Dim NodeLn, PnlLn As Integer
        Dim pnum As Integer


        j = 0
        g = szArray(j).Split
        g = szArray(0).Split()
        ' In the header line, tokens 1, 3 and 9 are the line indices of the node, panel and normal
        ' section headers.
        Nodes = TextNumber(g, 1)
        Panels = TextNumber(g, 3)
        Normals = TextNumber(g, 9)

        ' Token 1 of each section header is that section's row count, and its data starts two
        ' lines below the header.
        g = szArray(Nodes).Split
        NodeLn = TextNumber(g, 1)
        g = szArray(Panels).Split
        PnlLn = TextNumber(g, 1)


        ' Row 1 of each array holds this mesh and index 0 is kept free, so X(…, 0) and Panel(…, 0,
        ' 0) can store the counts.
        ReDim MeshChk.X(1, NodeLn)
        ReDim MeshChk.Y(1, NodeLn)
        ReDim MeshChk.Z(1, NodeLn)
        ReDim MeshChk.Panel(1, PnlLn, 4)
        ReDim MeshChk.NorVec(1, PnlLn, 3)
        MeshChk.TotModel = 1
        MeshChk.Depth = 100
        MeshChk.Length = 1

        MeshChk.X(1, 0) = NodeLn
        MeshChk.X(0, 0) = NodeLn
        MeshChk.Panel(0, 0, 0) = PnlLn
        MeshChk.Panel(1, 0, 0) = PnlLn

        j = 0
        For i = Nodes + 2 To Nodes + 1 + NodeLn
            g = szArray(i).Split
            j = 0
            For m As Integer = 0 To g.Length - 1
                ' Only the token's first character is tested, so a value such as "-1.5" counts
                ' because '-' is punctuation.
                If Char.IsLetterOrDigit(g(m)) Or Char.IsPunctuation(g(m)) = True Then

                    If j = 0 Then pnum = g(m)
                    If j = 1 Then MeshChk.X(1, pnum) = g(m)
                    If j = 2 Then MeshChk.Y(1, pnum) = g(m)
                    If j = 3 Then
                        MeshChk.Z(1, pnum) = g(m)
                        Exit For
                    End If

                    j = j + 1
                End If
            Next
        Next


        ' Each panel row is a panel number followed by four node numbers.
        For i = Panels + 2 To Panels + 1 + PnlLn
            g = szArray(i).Split
            j = 0
            For m As Integer = 0 To g.Length - 1
                If Char.IsLetterOrDigit(g(m)) Or Char.IsPunctuation(g(m)) = True Then

                    If j = 0 Then pnum = g(m)
                    If j = 1 Then MeshChk.Panel(1, pnum, 1) = g(m)
                    If j = 2 Then MeshChk.Panel(1, pnum, 2) = g(m)
                    If j = 3 Then MeshChk.Panel(1, pnum, 3) = g(m)
                    If j = 4 Then
                        MeshChk.Panel(1, pnum, 4) = g(m)
                        Exit For
                    End If

                    j = j + 1
                End If
            Next
        Next

        ' There is one normal row per panel, so this loop also runs PnlLn times.
        For i = Normals + 2 To Normals + 1 + PnlLn
            g = szArray(i).Split
            j = 0
            For m As Integer = 0 To g.Length - 1
                If Char.IsLetterOrDigit(g(m)) Or Char.IsPunctuation(g(m)) = True Then

                    If j = 0 Then pnum = g(m)
                    If j = 1 Then MeshChk.NorVec(1, pnum, 1) = g(m)
                    If j = 2 Then MeshChk.NorVec(1, pnum, 2) = g(m)
                    If j = 3 Then
                        MeshChk.NorVec(1, pnum, 3) = g(m)
                        Exit For
                    End If

                    j = j + 1
                End If
            Next
        Next
        If ImCtr.ImageVideo = 1 Then
            MeshChk.CallFrom = 2
            My.Forms.Rotation_Image.CheckShip_Line.Checked = False
            My.Forms.Rotation_Image.CheckShip_Surface.Checked = True
            My.Forms.Rotation_Image.full.Checked = True
            My.Forms.Side_Random.Show()
            My.Forms.Rotation_Image.Show()

        Else
            My.Forms.RadWavePlot.MotionAnim()
        End If

    End Sub


    ''' <summary>
    ''' With FrameTot = 3, successive ticks show frames 1, 2, 3, then wrap back to 1.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim str As String
        If nn < FrameTot Then
            nn = nn + 1
            str = FolderAdd & "\Model_" & ImCtr.Bnum & "\ImageStore\" & nn & ".jpeg"
        Else
            nn = 1
            str = FolderAdd & "\Model_" & ImCtr.Bnum & "\ImageStore\" & nn & ".jpeg"
        End If

        My.Forms.RadWavePlot.Picture.ImageLocation = str
    End Sub


End Class

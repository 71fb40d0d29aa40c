' Builds three pieces of a four-corner panel mesh for a bridge deck around a column, using values
' typed into the form's text boxes. Each routine appends points to the shared coordinate arrays
' XQ, YQ, ZQ and panels to L, where each panel holds four point indices. OFF and PAN carry the
' last used point index and panel index in and out, so each piece starts writing at OFF + 1 and
' PAN + 1 and leaves earlier geometry intact. The arrays must already have room for the points and
' panels being appended. Pont_Top works in the plane Z = Col_hgt, Pont_Side raises a wall from
' there by Pon_hgt, and Pont_Bot fills the plane at the top of that wall.
Imports System.Math
Partial Public Class Model_Construction
    Inherits System.Windows.Forms.Form

#Region "Bridge Deck Bottom Quadrant"
    '------------------------------------------------------------------------------------------------------------------------------------
    '                                                    Bridge Deck Bottom Quadrant
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Pont_Top(ByRef OFF, ByRef PAN)
        ' Lays a flat ring of panels at Z = Col_hgt that joins deck-side points (arcs of radius
        ' Pont_Rad and the lines Y = Pont_Rad and X = ±(Col_Long - Pont_Rad)) to points on a
        ' circle of radius Col_Rad centred at X = Col_Long, with a mirrored copy around X =
        ' -Col_Long. When it runs, it writes six four-row bands and one straight grid, for 6 × 24
        ' + 44 = 188 points and 6 × 15 + 30 = 120 panels.
        Dim t As Integer
        Dim Teta As Double
        Dim pr0 As Double
        Dim Ang As Double
        Dim Pr1() As Double
        Dim Pt1() As Double
        Dim Pr2() As Double
        Dim Pt2() As Double
        Dim J As Integer
        Dim i As Integer
        Dim k As Integer
        Dim i1 As Integer
        Dim j1 As Integer
        Dim k1 As Integer
        Dim i2 As Double
        Dim x2 As Double
        Dim j2 As Integer
        Dim k2 As Integer
        Dim l2 As Integer
        Dim rds As Double
        Dim Hgt As Double
        Dim Offr As Integer
        Dim Panr As Integer
        Dim rdr As Double
        Dim HgtP As Double
        Dim t1 As Integer
        Dim t2 As Integer
        Dim j3 As Integer
        Dim j4 As Integer
        Dim n As Integer
        '---------------------------- Pont_Top ------------------------------------------------------------------------------
        rdr = Col_Rad.Text                                   'déclaration des variables en fonction des entrées utilisateurs
        ' Text is converted implicitly to Double, so a box that does not hold a number raises
        ' InvalidCastException here.
        Hgt = Col_hgt.Text
        Teta = Col_Long.Text
        rds = Pont_Rad.Text
        HgtP = Pont_HlfLgt.Text
        ' Offr and Panr start at the last index already used. Each block writes from Offr + 1 and
        ' Panr + 1 and then moves them to its own last written index.
        Offr = OFF
        Panr = PAN
        ' Runs only when the column's outer edge at X = Col_Long + Col_Rad passes X = HgtP - rds,
        ' where the first deck arc starts. Otherwise nothing is written and OFF and PAN come back
        ' unchanged.
        If rdr + Teta > HgtP - rds Then
            '--------------------------------------- Premier quart de cercle -------------------------------------------------------
            pr0 = Atan(rds / Abs(HgtP - rds - Teta))
            ' Each band uses t = 5 steps, giving 6 points per row. The arrays are 1-based, so
            ' index 0 stays unused.
            t = 5
            ReDim Pr1(t + 1)
            ReDim Pt1(t + 1)
            ReDim Pr2(t + 1)
            ReDim Pt2(t + 1)
            For J = 1 To t + 1
                ' Deck side is a quarter arc of radius rds centred at (HgtP - rds, 0). It sweeps
                ' from 90° down to 0° in 18° steps and ends at (HgtP, 0).
                Pr1(J) = HgtP - rds + rds * Cos(PI / 2 - PI / 2 / 5 * (J - 1))
                Pt1(J) = rds * Sin(PI / 2 - PI / 2 / 5 * (J - 1))
            Next
            For J = 1 To t + 1
                ' Each column point lies at distance rdr on the ray from (Teta, 0) through the
                ' matching deck point. The zero test avoids dividing by zero when a deck point
                ' sits straight above the centre. Example: J = 6 gives deck point (HgtP, 0), so
                ' Ang = 0 and the column point is (Teta + rdr, 0).
                If Pr1(J) - Teta = 0 Then
                    Ang = 0
                Else
                    Ang = Atan(Pt1(J) / (Pr1(J) - Teta))
                End If
                Pr2(J) = Teta + rdr * Cos(Ang)
                Pt2(J) = rdr * Sin(Ang)
            Next
            ' Four rows interpolate from the deck side (row 1) to the column side (row 4) at
            ' fractions 0, 1/3, 2/3 and 1. That gives 4 × 6 = 24 points, numbered row by row.
            For J = 1 To 4                                  'définition des coordonnés XQ,YQ,ZQ des points
                For i = 1 To t + 1
                    j1 = i + (t + 1) * (J - 1) + Offr
                    XQ(j1) = Pr1(i) - (Pr1(i) - Pr2(i)) / 3 * (J - 1)
                    YQ(j1) = Pt1(i) - (Pt1(i) - Pt2(i)) / 3 * (J - 1)
                    ZQ(j1) = Hgt
                Next i
            Next J
            ' Each of the 3 × 5 = 15 panels stores two neighbouring points of one row, then the
            ' matching two points of the next row, in that order. Every band and grid in this file
            ' uses the same pattern.
            For J = 1 To 3                                  'définition des facettes
                For i = 1 To t
                    k1 = i + t * (J - 1) + Panr
                    j3 = i + (t + 1) * (J - 1) + Offr
                    j2 = j3 + 1
                    k = i + (t + 1) * J + Offr
                    l2 = k + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j2
                    L(k1, 3) = k
                    L(k1, 4) = l2
                Next i
            Next J
            ' j1 and k1 hold the last point and panel written, so the next band continues right
            ' after them. Points on an edge shared with the previous band are written again under
            ' new indices.
            Offr = j1
            Panr = k1
            t = 5
            ReDim Pr1(t + 1)
            ReDim Pt1(t + 1)
            ReDim Pr2(t + 1)
            ReDim Pt2(t + 1)
            ' Second band: column angles run from -180° to -225° in steps of -9°.
            Ang = (-5 * PI / 4 + PI) / t
            '--------------------------------------- Second quart de cercle --------------------------------------------------------
            For J = 1 To t + 1
                Pr2(J) = rdr * Cos(-PI + Ang * (J - 1))
                Pt2(J) = rdr * Sin(-PI + Ang * (J - 1))
                Pr1(J) = -1 * rds
                ' Deck point is where the same ray meets the line X = -rds, so Y =
                ' -rds·tan(angle), which is 0 at -180° and rds at -225°. Teta is added below to
                ' move both sides to the column centre.
                Pt1(J) = -1 * rds / Cos(-PI + Ang * (J - 1)) * Sin(-PI + Ang * (J - 1))
            Next J
            For J = 1 To 4
                For i = 1 To t + 1
                    j1 = i + (t + 1) * (J - 1) + Offr
                    XQ(j1) = Pr1(i) - (Pr1(i) - Pr2(i)) / 3 * (J - 1) + Teta
                    YQ(j1) = Pt1(i) - (Pt1(i) - Pt2(i)) / 3 * (J - 1)
                    ZQ(j1) = Hgt
                Next i
            Next J
            For J = 1 To 3
                For i = 1 To t
                    k1 = i + t * (J - 1) + Panr
                    j3 = i + (t + 1) * (J - 1) + Offr
                    j2 = j3 + 1
                    k = i + (t + 1) * J + Offr
                    l2 = k + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j2
                    L(k1, 3) = k
                    L(k1, 4) = l2
                Next i
            Next J
            Offr = j1
            Panr = k1
            t = 5
            ReDim Pr1(t + 1)
            ReDim Pt1(t + 1)
            ReDim Pr2(t + 1)
            ReDim Pt2(t + 1)
            ' Third band: angles run from -225° to -360° + pr0, covering the gap between the
            ' second band and the first arc's start.
            Ang = (-2 * PI + pr0 - -PI / 4 * 5) / t                 'document/Pr1/Pt1 => 'Points coté du pont   document/Pr2/Pt2 => 'Points coté de la colonne
            '------------------------------------------ Troisieùe quart de cercle --------------------------------------------------
            For J = 1 To t + 1
                Pr2(J) = rdr * Cos(-PI / 4 * 5 + Ang * (J - 1))
                Pt2(J) = rdr * Sin(-PI / 4 * 5 + Ang * (J - 1))
                Pt1(J) = rds
                ' Deck points lie on the line Y = rds with X = rds·cot(angle). At -225° this gives
                ' (-rds, rds), the second band's end. At pr0 it gives |HgtP - rds - Teta|, which
                ' after adding Teta equals HgtP - rds when that exceeds Teta.
                Pr1(J) = rds / Sin(-PI / 4 * 5 + Ang * (J - 1)) * Cos(-PI / 4 * 5 + Ang * (J - 1))
            Next J
            For J = 1 To 4
                For i = 1 To t + 1
                    j1 = i + (t + 1) * (J - 1) + Offr
                    XQ(j1) = Pr1(i) - (Pr1(i) - Pr2(i)) / 3 * (J - 1) + Teta         '=> pertinent
                    YQ(j1) = Pt1(i) - (Pt1(i) - Pt2(i)) / 3 * (J - 1)
                    ZQ(j1) = Hgt
                Next i
            Next J
            For J = 1 To 3
                For i = 1 To t
                    k1 = i + t * (J - 1) + Panr
                    j3 = i + (t + 1) * (J - 1) + Offr
                    j2 = j3 + 1
                    k = i + (t + 1) * J + Offr
                    l2 = k + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j2
                    L(k1, 3) = k
                    L(k1, 4) = l2
                Next i
            Next J
            Offr = j1
            Panr = k1
            ' Central strip spans X from Teta - rds to rds - Teta as 11 columns of 4 points (44
            ' points) and 10 × 3 = 30 panels. Example: Teta = 10 and rds = 2 give X = 8, 6.4, …,
            ' -8.
            i2 = Teta - rds
            x2 = -1 * i2
            '----------------------------------------- Partie centrale --------------------------------------------------------------
            t1 = 10
            t2 = 3
            For i1 = 1 To t1 + 1                                        'définition des coordonnées
                For n = 1 To t2 + 1
                    j1 = n + (t2 + 1) * (i1 - 1) + Offr
                    XQ(j1) = i2 - (i2 - x2) / t1 * (i1 - 1)
                    ' Y falls from rds to 0 in thirds, since rds/2·2 equals rds.
                    YQ(j1) = rds - rds / 2 * 2 / t2 * (n - 1)
                    ZQ(j1) = Hgt
                Next n
            Next i1
            For i1 = 1 To t1                                        'définition des faces
                For n = 1 To t2
                    k1 = n + t2 * (i1 - 1) + Panr
                    j3 = n + (t2 + 1) * (i1 - 1) + Offr
                    j4 = j3 + 1
                    k2 = n + (t2 + 1) * i1 + Offr
                    l2 = k2 + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j4
                    L(k1, 3) = k2
                    L(k1, 4) = l2
                Next n
            Next i1
            Offr = j1
            Panr = k1
            '------------------------------------------ Quatrieùe Cercle ------------------------------------------------------------
            t = 5
            ReDim Pr1(t + 1)
            ReDim Pt1(t + 1)
            ReDim Pr2(t + 1)
            ReDim Pt2(t + 1)
            For J = 1 To t + 1
                ' Fourth band mirrors the first on the negative side. Its arc runs from (-HgtP, 0)
                ' at 0° to (-HgtP + rds, rds) at 90°.
                Pr1(J) = -HgtP + rds - rds * Cos(PI / 2 / 5 * (J - 1))
                Pt1(J) = rds * Sin(PI / 2 / 5 * (J - 1))
            Next
            For J = 1 To t + 1
                If Pr1(J) - Teta = 0 Then
                    Ang = 0
                Else
                    ' Projects from the column centred at (-Teta, 0): the X distance is -Pr1 -
                    ' Teta and the column point is placed toward negative X.
                    Ang = Atan(Pt1(J) / (-Pr1(J) - Teta))
                End If
                Pr2(J) = -Teta - rdr * Cos(Ang)
                Pt2(J) = rdr * Sin(Ang)
            Next
            For J = 1 To 4
                For i = 1 To t + 1
                    j1 = i + (t + 1) * (J - 1) + Offr
                    ' Row 1 is still the deck side and row 4 the column side; only the
                    ' interpolation is written from the other end.
                    XQ(j1) = Pr1(i) + (Pr2(i) - Pr1(i)) / 3 * (J - 1)
                    YQ(j1) = Pt1(i) + (Pt2(i) - Pt1(i)) / 3 * (J - 1)
                    ZQ(j1) = Hgt
                Next i
            Next J
            For J = 1 To 3
                For i = 1 To t
                    k1 = i + t * (J - 1) + Panr
                    j3 = i + (t + 1) * (J - 1) + Offr
                    j2 = j3 + 1
                    k = i + (t + 1) * J + Offr
                    l2 = k + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j2
                    L(k1, 3) = k
                    L(k1, 4) = l2
                Next i
            Next J
            Offr = j1
            Panr = k1
            t = 5
            ReDim Pr1(t + 1)
            ReDim Pt1(t + 1)
            ReDim Pr2(t + 1)
            ReDim Pt2(t + 1)
            ' Fifth band mirrors the third. Angles run from -180° - pr0 to -315°, and Teta is
            ' subtracted to centre the band on (-Teta, 0).
            Ang = (-PI / 4 * 7 - (-PI - pr0)) / t
            '        -------------------------------------------- Cinquieùe quart de cercle -----------------------------------------------------
            For J = 1 To t + 1
                Pr2(J) = rdr * Cos(-PI - pr0 + Ang * (J - 1))
                Pt2(J) = rdr * Sin(-PI - pr0 + Ang * (J - 1))
                Pt1(J) = rds
                ' Points lie on Y = rds. At -315° the cotangent is 1, so X = rds - Teta, where the
                ' central strip ends.
                Pr1(J) = rds / Sin(-PI - pr0 + Ang * (J - 1)) * Cos(-PI - pr0 + Ang * (J - 1))
            Next J
            For J = 1 To 4
                For i = 1 To t + 1
                    j1 = i + (t + 1) * (J - 1) + Offr
                    XQ(j1) = Pr1(i) - (Pr1(i) - Pr2(i)) / 3 * (J - 1) - Teta
                    YQ(j1) = Pt1(i) - (Pt1(i) - Pt2(i)) / 3 * (J - 1)
                    ZQ(j1) = Hgt
                Next i
            Next J
            For J = 1 To 3
                For i = 1 To t
                    k1 = i + t * (J - 1) + Panr
                    j3 = i + (t + 1) * (J - 1) + Offr
                    j2 = j3 + 1
                    k = i + (t + 1) * J + Offr
                    l2 = k + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j2
                    L(k1, 3) = k
                    L(k1, 4) = l2
                Next i
            Next J
            Offr = j1
            Panr = k1
            '----------------------------------------------- Sixieùe quart de cercle --------------------------------------------------
            t = 5
            ReDim Pr1(t + 1)
            ReDim Pt1(t + 1)
            ReDim Pr2(t + 1)
            ReDim Pt2(t + 1)
            ' Sixth band mirrors the second. Angles run from 45° down to 0° in -9° steps, with the
            ' deck side on X = rds - Teta and Y = rds·tan(angle) ending at 0.
            Ang = (0 - PI / 4) / t
            For J = 1 To t + 1
                Pr2(J) = rdr * Cos(PI / 4 + Ang * (J - 1))
                Pt2(J) = rdr * Sin(PI / 4 + Ang * (J - 1))
                Pr1(J) = rds
                Pt1(J) = rds / Cos(PI / 4 + Ang * (J - 1)) * Sin(PI / 4 + Ang * (J - 1))
            Next J
            For J = 1 To 4
                For i = 1 To t + 1
                    j1 = i + (t + 1) * (J - 1) + Offr
                    XQ(j1) = Pr1(i) - (Pr1(i) - Pr2(i)) / 3 * (J - 1) - Teta
                    YQ(j1) = Pt1(i) - (Pt1(i) - Pt2(i)) / 3 * (J - 1)
                    ZQ(j1) = Hgt
                Next i
            Next J
            For J = 1 To 3
                For i = 1 To t
                    k1 = i + t * (J - 1) + Panr
                    j3 = i + (t + 1) * (J - 1) + Offr
                    j2 = j3 + 1
                    k = i + (t + 1) * J + Offr
                    l2 = k + 1
                    L(k1, 1) = j3
                    L(k1, 2) = j2
                    L(k1, 3) = k
                    L(k1, 4) = l2
                Next i
            Next J
            Offr = j1
            Panr = k1
            ' Offsets go back to the caller only here, after all seven pieces are written.
            OFF = Offr
            PAN = Panr
        End If
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------
    '                                               Bridge Deck Lateral Bottom
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Pont_Side(ByRef OFF, ByRef PAN)
        ' Raises a wall along one 21-point profile from Z = Col_hgt to Col_hgt + Pon_hgt. It
        ' writes 5 levels of 21 points (105 points) and 4 × 20 = 80 panels.
        Dim t As Integer
        Dim Hgt As Double
        Dim TransV As Double
        Dim Offr As Integer
        Dim Hyp As Double
        Dim Hghtp As Double
        Dim Panr As Integer
        Dim RdsP As Double
        Dim Pr1(21) As Double
        Dim Pt1(21) As Double
        Dim j3 As Integer
        Dim j4 As Integer
        Dim k3 As Integer
        Dim k4 As Integer
        Dim J As Integer
        Dim i As Integer
        Dim k As Integer
        Dim j1 As Integer
        Dim k1 As Integer
        Dim i1 As Integer
        '---------------------------- Pont_Side -----------------------------------------------------------------------------
        Hgt = Col_hgt.Text                                                                                                      'Déclaration variables
        TransV = Trans.Text
        Hghtp = Pon_hgt.Text
        RdsP = Pont_Rad.Text
        Hyp = Pont_HlfLgt.Text
        Offr = OFF
        Panr = PAN
        ' Profile points 1 to 5 form an arc of radius RdsP centred at (Hyp - RdsP, 0), from 0° to
        ' 72°. The 90° point comes from the straight run below.
        For J = 1 To 5
            Pr1(J) = Hyp - RdsP + RdsP * Cos(PI / 2 / 5 * (J - 1))                                                              'Démi courbe
            Pt1(J) = RdsP * Sin(PI / 2 / 5 * (J - 1))
        Next J
        For i = 1 To 11
            ' Points 6 to 16 form a straight run at Y = RdsP from X = Hyp - RdsP to -(Hyp - RdsP),
            ' in tenths of that span. Example: Hyp = 10 and RdsP = 2 give X = 8, 6.4, …, -8.
            Pr1(6 + i - 1) = Hyp - RdsP - (Hyp - RdsP) / 5 * (i - 1)                                                            'Partie plate verticale
            Pt1(6 + i - 1) = RdsP
        Next i
        For i1 = 1 To 5
            ' Points 17 to 21 form an arc centred at (-(Hyp - RdsP), 0) from 108° to 180°. Point
            ' 21 is (-Hyp, 0), so the profile spans X = Hyp to -Hyp.
            Pr1(16 + i1) = -(Hyp - RdsP) + RdsP * Cos(PI / 2 + PI / 2 / 5 * i1)                                                 'Deuxième courbe
            Pt1(16 + i1) = RdsP * Sin(PI / 2 + PI / 2 / 5 * i1)
        Next i1
        t = 4
        k = 20
        ' k = 20 segments give 21 points per level, and t = 4 splits Pon_hgt into quarters. Each
        ' level repeats the same profile.
        For J = 1 To t + 1
            For i = 1 To k + 1
                j1 = i + (k + 1) * (J - 1) + Offr
                XQ(j1) = Pr1(i)
                YQ(j1) = Pt1(i)
                ZQ(j1) = Hgt + Hghtp / t * (J - 1)
            Next i
        Next J
        ' Each panel joins points i and i + 1 on one level with the same pair on the level above.
        For J = 1 To t
            For i = 1 To k
                k1 = i + k * (J - 1) + Panr
                j3 = i + (k + 1) * (J - 1) + Offr
                j4 = j3 + 1
                k3 = i + (k + 1) * J + Offr
                k4 = k3 + 1
                L(k1, 1) = j3
                L(k1, 2) = j4
                L(k1, 3) = k3
                L(k1, 4) = k4
            Next i
        Next J
        Offr = j1
        Panr = k1
        OFF = Offr
        PAN = Panr
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------------
    '                                               Bridge Deck Bottom
    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Pont_Bot(ByRef OFF, ByRef PAN)
        ' Fills the plane Z = Col_hgt + Pon_hgt under the Pont_Side profile with a quarter disc at
        ' each end and a rectangle between them. In all it writes 30 + 44 + 30 = 104 points and 20
        ' + 30 + 20 = 70 panels.
        Dim t As Integer
        Dim u As Integer
        Dim Hgt As Double
        Dim TransV As Double
        Dim Offr As Integer
        Dim Hyp As Double
        Dim Hghtp As Double
        Dim Panr As Integer
        Dim Rds As Double
        Dim x1 As Double
        Dim x2 As Double
        Dim j3 As Integer
        Dim j4 As Integer
        Dim k3 As Integer
        Dim v As Integer
        Dim J As Integer
        Dim i As Integer
        Dim k As Integer
        Dim j1 As Integer
        Dim k1 As Integer
        Dim l1 As Integer
        Hgt = Col_hgt.Text                                                                                                          'Déclaration Variables
        TransV = Trans.Text
        Hghtp = Pon_hgt.Text
        Rds = Pont_Rad.Text
        Hyp = Pont_HlfLgt.Text
        Offr = OFF
        Panr = PAN
        u = 5
        t = 4
        ' Right quarter disc centred at (Hyp - Rds, 0) has 5 rings, with radius falling from Rds
        ' to 0 in quarter steps and 6 points from 0° to 90° on each. The last ring has radius 0,
        ' so its six points coincide at the centre and the panels touching it are triangles in
        ' shape.
        For J = 1 To t + 1
            For i = 1 To u + 1
                j1 = i + (u + 1) * (J - 1) + Offr
                XQ(j1) = Hyp - Rds + (Rds - Rds / t * (J - 1)) * Cos(PI / 2 / u * (i - 1))                                      'Définition Pont_Droit
                YQ(j1) = (Rds - Rds / t * (J - 1)) * Sin(PI / 2 / u * (i - 1))
                ZQ(j1) = Hgt + Hghtp
            Next i
        Next J
        For J = 1 To t
            For i = 1 To u
                k1 = i + u * (J - 1) + Panr
                j3 = i + (u + 1) * (J - 1) + Offr
                j4 = j3 + 1
                k3 = i + (u + 1) * J + Offr
                l1 = k3 + 1
                L(k1, 1) = j3
                L(k1, 2) = j4
                L(k1, 3) = k3
                L(k1, 4) = l1
            Next i
        Next J
        Offr = j1
        Panr = k1
        x1 = Hyp - Rds
        x2 = -1 * x1
        ' Here i and J hold the grid size (10 columns, 3 rows), while k and v are the loop
        ' counters.
        i = 10
        J = 3
        For k = 1 To i + 1
            For v = 1 To J + 1
                j1 = v + (J + 1) * (k - 1) + Offr
                XQ(j1) = x1 - (x1 - x2) / i * (k - 1)                                             'Définition Pont_face_Carre
                ' X runs from Hyp - Rds to -(Hyp - Rds) and Y from 0 up to Rds, which matches the
                ' straight run of Pont_Side's profile.
                YQ(j1) = Rds / J * (v - 1)
                ZQ(j1) = Hgt + Hghtp
            Next v
        Next k
        For k = 1 To i
            For v = 1 To J
                k1 = v + J * (k - 1) + Panr
                j3 = v + (J + 1) * (k - 1) + Offr
                j4 = j3 + 1
                k3 = v + (J + 1) * k + Offr
                l1 = k3 + 1
                L(k1, 1) = j3
                L(k1, 2) = j4
                L(k1, 3) = k3
                L(k1, 4) = l1
            Next v
        Next k
        Offr = j1
        Panr = k1
        ' Left quarter disc is centred at (-Hyp + Rds, 0) and covers 90° to 180°. Here t counts
        ' angle steps and u counts rings, so each ring still has t + 1 = 6 points.
        t = 5
        u = 4
        For J = 1 To u + 1
            For i = 1 To t + 1
                j1 = i + (t + 1) * (J - 1) + Offr
                XQ(j1) = -Hyp + Rds + (Rds - Rds / u * (J - 1)) * Cos(PI / 2 + PI / 2 / t * (i - 1))                            'Définition Pont_Droit
                YQ(j1) = (Rds - Rds / u * (J - 1)) * Sin(PI / 2 + PI / 2 / t * (i - 1))
                ZQ(j1) = Hgt + Hghtp
            Next i
        Next J
        For J = 1 To u
            For i = 1 To t
                k1 = i + t * (J - 1) + Panr
                j3 = i + (t + 1) * (J - 1) + Offr
                j4 = j3 + 1
                k3 = i + (t + 1) * J + Offr
                l1 = k3 + 1
                L(k1, 1) = j3
                L(k1, 2) = j4
                L(k1, 3) = k3
                L(k1, 4) = l1
            Next i
        Next J
        Offr = j1
        Panr = k1
        ' Returns the last point and panel indices so the next piece can append after them.
        OFF = Offr
        PAN = Panr
    End Sub
#End Region
End Class

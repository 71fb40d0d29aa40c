' Turns the result selections on this form into a static pressure colour plot, a radiation-wave
' view or an animated motion video for one model. Image_Click reads the four combo boxes into the
' 1-based ImCtr indices that every other routine here reads. Read_PressureDist fills the shared
' PresDist arrays, and the plot and video routines turn them into per-panel colour triples in
' ImCtr.PresColor. The video renders every frame once into a per-model image store, records which
' case it holds, and then hands playback to Timer1.
Option Explicit On
Imports System.IO
Imports System.Math
Imports System.Numerics
Imports System.Text

Partial Public Class Execution_Result
    Inherits System.Windows.Forms.Form

    ' -------- For pressure distribution ------------

    Private Sub CalEnergy()
        ' Fills ImCtr.EnerMot and ImCtr.WaveLPhs for the six motion modes of the selected model,
        ' wavelength and heading, for use by Main_Form.RadWave.
        Dim Tmp1, Vall As Double
        Dim MoA, HsW, ForA, ForP, MoP As Double

        ' Scales the nondimensional volume to a displaced mass in the formula below.
        HsW = 1.025
        ' ====== First calculate the motion energy of Heaving, Surge and Pitching =======

        For ii = 1 To 6
            ' Sel_Inter picks which set of four arrays is read; the interaction set exists only
            ' for more than one model. Both share the (body, wavelength, angle, mode) order.
            If SetChk.Sel_Inter = 0 Or SetChk.Status(1) = 1 Then
                ForA = FORAMP(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
                ForP = FORPHA(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
                MoA = MOTAMP(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
                MoP = MOTPHA(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
            Else
                ForA = IntForAmp(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
                ForP = IntForPhs(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
                MoA = IntMotAmp(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
                MoP = IntMotPhs(ImCtr.Bnum, ImCtr.WLgt, ImCtr.WAng, ii)
            End If

            ' Vall is the same on every pass; only the damping term and mode scaling change with
            ' ii.
            Vall = HsW * VOL * (MLength ^ 3)
            ' Modes 1 to 3 are scaled by the wavelength. Modes 4 to 6 are scaled by wavenumber
            ' times MLength, which turns a rotation amplitude into a length.
            If ii <= 3 Then
                Tmp1 = Damping(ImCtr.Bnum, ImCtr.WLgt, ii, ii) * Vall * Wlength(ImCtr.WLgt)
            Else
                Tmp1 = Damping(ImCtr.Bnum, ImCtr.WLgt, ii, ii) * Vall * (2 * PI / Wlength(ImCtr.WLgt)) * MLength
            End If

            ' For modes 1 to 3, k squared times the wavelength squared is always 4 pi squared, so
            ' EnerMot is about 39.48 times Damping times Vall times MoA squared at any wavelength.
            ' For modes 4 to 6 the result falls with the square of the wavelength.
            ImCtr.EnerMot(ii) = Abs(Tmp1 * ((2 * PI / (Wlength(ImCtr.WLgt))) ^ 2) * (MoA ^ 2) * Wlength(ImCtr.WLgt))
            ' The stored phase is converted from degrees to radians.
            ImCtr.WaveLPhs(ii) = MoP * PI / 180
        Next

    End Sub

    Private Sub Image_Click(sender As Object, e As EventArgs) Handles Image.Click
        Dim PressCode As Integer

        ' Stops any running video playback before the selection changes.
        Timer1.Stop()

        ' Combo indices are 0-based, but the result arrays are indexed from 1.
        ImCtr.Bnum = Combo_BodyNameV.SelectedIndex + 1
        ImCtr.Itype = Combo_VisualTypeV.SelectedIndex + 1
        ImCtr.WLgt = Combo_Wavelength.SelectedIndex + 1
        ImCtr.WAng = Combo_AngleV.SelectedIndex + 1

        ' ReDim without Preserve clears these arrays on every click.
        ReDim PSurge(SetChk.Status(1))
        ReDim PSway(SetChk.Status(1))
        ReDim PHeadAng(SetChk.Status(1))
        ReDim ModelType(ImCtr.Bnum)

        If ImCtr.Itype = 1 Then
            ' 3D scene and pressure distribution
            ImCtr.ImageVideo = 1
            PressCode = 0
            ' PressCode is passed ByRef and comes back holding the panel count, so PresColor must
            ' be sized after this call.
            Read_PressureDist(ImCtr.Bnum, PressCode)
            ReadHydroStatic(ImCtr.Bnum)
            ReDim ImCtr.PresColor(SetChk.Status(1), PressCode, 3)
            PresDist_Plot(ImCtr.Bnum, PressCode)
            ReadMesh()
        ElseIf ImCtr.Itype = 2 Then
            '  Radiation wave
            RadWavePlot.Picture.Image = Nothing
            ImCtr.ImageVideo = 1
            ' The six modes use indices 1 to 6; index 0 is left unused.
            ReDim ImCtr.EnerMot(6)
            ReDim ImCtr.WaveLPhs(6)
            ReadHydroStatic(ImCtr.Bnum)
            CalEnergy()
            Main_Form.RadWave()
        ElseIf ImCtr.Itype = 3 Then
            ImCtr.ImageVideo = 2
            PressCode = 0
            Read_PressureDist(ImCtr.Bnum, PressCode)
            ReadHydroStatic(ImCtr.Bnum)
            ReDim ImCtr.PresColor(SetChk.Status(1), PressCode, 3)
            RadWavePlot.Show()
            VideoAnim(PressCode)
        End If
    End Sub

    ''' <summary>
    ''' Reads model Bn's pressure per panel at the chosen wave length and heading (ImCtr.WLgt,
    ''' ImCtr.WAng) into PresDistX..N(Bn, panel), and returns the panel count in PanNum.
    ''' </summary>
    Private Sub Read_PressureDist(ByVal Bn, ByRef PanNum)
        Dim FileAdd As String = FolderAdd & "\Model_" & Bn & "\PressureDist\" & ImCtr.WLgt & "_" & ImCtr.WAng
        Dim SR As New StreamReader(FileAdd)
        ' Lines are split on CR alone, so a line after the first may keep a leading LF.
        Dim Line() As String = SR.ReadToEnd().Split(vbCr)
        SR.Close()
        PanNum = TextNumber(Line(0).Split(), 1)
        ' This ReDim clears the data of every model, so afterwards only model Bn holds pressure
        ' values.
        ReDim PresDistX(SetChk.Status(1), PanNum), PresDistY(SetChk.Status(1), PanNum), PresDistZ(SetChk.Status(1), PanNum), PresDistN(SetChk.Status(1), PanNum)
        For K As Integer = 1 To PanNum
            ' Data rows start at line 3: panel number, then real and imaginary parts of X, Y, Z, N.
            Dim Val() As String = Line(2 + K).Split()
            PresDistX(Bn, K) = New Complex(CDbl(TextNumber(Val, 1)), CDbl(TextNumber(Val, 2)))
            PresDistY(Bn, K) = New Complex(CDbl(TextNumber(Val, 3)), CDbl(TextNumber(Val, 4)))
            PresDistZ(Bn, K) = New Complex(CDbl(TextNumber(Val, 5)), CDbl(TextNumber(Val, 6)))
            PresDistN(Bn, K) = New Complex(CDbl(TextNumber(Val, 7)), CDbl(TextNumber(Val, 8)))
        Next
    End Sub

    ''' <summary>
    ''' Reads the body, wavelength and heading indices stored with the current image store. All
    ''' three are -1 when there is no record, and -1 never matches a 1-based index.
    ''' </summary>
    Private Sub ChkImageCond(ByRef Bn, ByRef WLN, ByRef WAN)
        Dim Record As String
        Dim Rec_In() As String
        Dim Seperated() As String
        Dim tmp(0) As Char
        Dim Line_num As Integer
        Dim Frecfile As String

        ' The path uses ImCtr.Bnum, not the value passed in through Bn.
        Frecfile = FolderAdd + "\Model_" + CStr(ImCtr.Bnum) + "\ImageStore\ImageCond"
        If Not My.Computer.FileSystem.FileExists(Frecfile) Then
            Bn = -1
            WLN = -1
            WAN = -1
            Exit Sub
        End If

        Dim reader = New StreamReader(Frecfile)
        Record = reader.ReadToEnd()
        reader.Close()

        tmp(0) = vbCr
        Rec_In = Record.Split(tmp)
        Line_num = 0

        Seperated = Rec_In(Line_num).Split()
        Bn = TextNumber(Seperated, 1)

        Seperated = Rec_In(1).Split()
        WLN = TextNumber(Seperated, 1)

        Seperated = Rec_In(2).Split()
        WAN = TextNumber(Seperated, 1)

    End Sub

    Private Sub VideoAnim(ByVal Pnum)
        Dim FrameRate As Integer
        ' --- Duration for oscillation period ---
        Dim OscPeri As Double
        Dim IntFrms As Double
        Dim Ang As Double
        ' ----- Directory for image matrix inputs ------
        Dim CheckFolder As String
        Dim NewFolder As String
        Dim FrameFromStore, WLNFromStore, WANFromStore As Integer

        FrameRate = 25
        ' Deep-water wave period sqrt(2*pi*wavelength/g). For a wavelength of 100 this gives about
        ' 8.0 s.
        OscPeri = ((Wlength(ImCtr.WLgt) * 2 * PI) / (9.81)) ^ 0.5
        ' Two periods at 25 frames per second give about 400 frames for that case. The loop below
        ' runs from 0, so it renders one more frame.
        FrameTot = OscPeri * 2 * FrameRate
        IntFrms = 1 / (FrameRate)

        CheckFolder = FolderAdd + "\Model_" + CStr(ImCtr.Bnum) + "\ImageStore"
        ' Check if the image store is available
        If My.Computer.FileSystem.DirectoryExists(CheckFolder) Then
            ChkImageCond(FrameFromStore, WLNFromStore, WANFromStore)
            ' Cached frames are reused only when all three indices match. Otherwise the whole
            ' store is deleted and rendered again.
            If FrameFromStore = ImCtr.Bnum And WLNFromStore = ImCtr.WLgt And WANFromStore = ImCtr.WAng Then
                GoTo ImageStoreAvailable
            Else
                Directory.Delete(CheckFolder, True)
            End If
        End If

        ' Establish a new folder for image storage
        My.Computer.FileSystem.CreateDirectory(CheckFolder)
        MeshChk.CallFrom = 2

        ' Ang is time in seconds (ii/25). The colours and the body offsets are set before ReadMesh
        ' so that the frame is drawn in the state for that moment.
        For ii = 0 To FrameTot
            Ang = ii * IntFrms
            PresDist_Video(ImCtr.Bnum, Pnum, Ang)
            ImCtr.FileName = CheckFolder + "\" + CStr(ii) + ".jpeg"
            StrucMove(ImCtr.Bnum, Ang)
            Call ReadMesh()
        Next

        ' The record is written only after every frame is rendered. An interrupted render leaves
        ' no record, so the next run rebuilds the store.
        NewFolder = FolderAdd + "\Model_" + CStr(ImCtr.Bnum) + "\ImageStore\ImageCond"
        If My.Computer.FileSystem.FileExists(NewFolder) Then
            My.Computer.FileSystem.DeleteFile(NewFolder)
        End If

        Dim WriteString As StringBuilder = New StringBuilder
        Using writer As StreamWriter = New StreamWriter(NewFolder)
            WriteString.AppendLine("BodyNum: " + CStr(ImCtr.Bnum))
            WriteString.AppendLine("WaveLengthNumber: " + CStr(ImCtr.WLgt))
            WriteString.AppendLine("WaveAngNumber: " + CStr(ImCtr.WAng))
            writer.Write(CrLfText(WriteString.ToString()))
        End Using
        WriteString.Clear()

ImageStoreAvailable:
        ' A frame step of 0.04 s gives a timer interval of 40 ms.
        Timer1.Interval = CInt(IntFrms * 1000)
        Timer1.Start()

    End Sub

    ''' <summary>
    ''' Sets ImCtr.MoveVal and ImCtr.RotVal to the model's displacement at time Ti. Each is the
    ''' motion amplitude times the cosine of 2*pi*Ti/period plus the stored phase.
    ''' </summary>
    Private Sub StrucMove(ByVal Bn, ByVal Ti)
        Dim Lambda, HRat As Double
        ReDim ImCtr.RotVal(3)
        ReDim ImCtr.MoveVal(3)

        ' --- Calculate surge, sway, heave, roll, pitch and yaw amplitude ---

        HRat = MBrdth * 0.05

        ' Despite its name, Lambda holds the wave period, not a length.
        Lambda = ((Wlength(ImCtr.WLgt) * 2 * PI) / (9.81)) ^ 0.5

        ImCtr.MoveVal(1) = MOTAMP(Bn, ImCtr.WLgt, ImCtr.WAng, 1) * HRat * Cos(Ti / Lambda * 2 * PI + MOTPHA(Bn, ImCtr.WLgt, ImCtr.WAng, 1) * PI / 180)
        ImCtr.MoveVal(2) = MOTAMP(Bn, ImCtr.WLgt, ImCtr.WAng, 2) * HRat * Cos(Ti / Lambda * 2 * PI + MOTPHA(Bn, ImCtr.WLgt, ImCtr.WAng, 2) * PI / 180)
        ImCtr.MoveVal(3) = MOTAMP(Bn, ImCtr.WLgt, ImCtr.WAng, 3) * HRat * Cos(Ti / Lambda * 2 * PI + MOTPHA(Bn, ImCtr.WLgt, ImCtr.WAng, 3) * PI / 180)
        ' Rotations also carry the wavenumber 2*pi/wavelength, on top of the breadth-based HRat
        ' scaling used for the translations.
        ImCtr.RotVal(1) = MOTAMP(Bn, ImCtr.WLgt, ImCtr.WAng, 4) * ((2 * PI / Wlength(ImCtr.WLgt)) * HRat) * (Cos(Ti / Lambda * 2 * PI + MOTPHA(Bn, ImCtr.WLgt, ImCtr.WAng, 4) * PI / 180))
        ImCtr.RotVal(2) = MOTAMP(Bn, ImCtr.WLgt, ImCtr.WAng, 5) * ((2 * PI / Wlength(ImCtr.WLgt)) * HRat) * (Cos(Ti / Lambda * 2 * PI + MOTPHA(Bn, ImCtr.WLgt, ImCtr.WAng, 5) * PI / 180))
        ImCtr.RotVal(3) = MOTAMP(Bn, ImCtr.WLgt, ImCtr.WAng, 6) * ((2 * PI / Wlength(ImCtr.WLgt)) * HRat) * (Cos(Ti / Lambda * 2 * PI + MOTPHA(Bn, ImCtr.WLgt, ImCtr.WAng, 6) * PI / 180))
    End Sub

    ''' <summary>
    ''' Colours each panel by its instantaneous pressure at time Ti, using the complex sum of the X,
    ''' Y, Z and N contributions.
    ''' </summary>
    Private Sub PresDist_Video(ByVal BN, ByVal Pnum, ByVal Ti)
        Dim Lambda As Double
        Dim PresAmp(), PresPha(), Heave_Hyd As Double
        Dim PresColSwing, PresColHeave, PresColSurge As Integer
        Dim PresWave As Double
        Dim EPSX, EPSY As Double
        Dim ColGapVert As Double

        Lambda = ((Wlength(ImCtr.WLgt) * 2 * PI) / (9.81)) ^ 0.5

        ReDim PresAmp(Pnum) : ReDim PresPha(Pnum)

        Heave_Hyd = 0
        For IGP = 1 To Pnum
            ' ------ The real part ------
            EPSX = PresDistZ(BN, IGP).Real + PresDistN(BN, IGP).Real + PresDistX(BN, IGP).Real + PresDistY(BN, IGP).Real
            ' ------ The imaginary part ------
            EPSY = PresDistZ(BN, IGP).Imaginary + PresDistN(BN, IGP).Imaginary + PresDistX(BN, IGP).Imaginary + PresDistY(BN, IGP).Imaginary

            ' Amplitude and phase of the summed complex pressure. Heave_Hyd tracks the largest
            ' amplitude and is used as the colour scale.
            PresAmp(IGP) = (EPSX ^ 2 + EPSY ^ 2) ^ 0.5
            PresPha(IGP) = Atan2(EPSY, EPSX)

            If Heave_Hyd < PresAmp(IGP) Then
                Heave_Hyd = PresAmp(IGP)
            End If
        Next

        ' When every amplitude is zero, every panel is set to mid-grey, which also avoids dividing
        ' by zero below.
        If Heave_Hyd = 0 Then
            For Mk = 1 To Pnum
                ImCtr.PresColor(ImCtr.Bnum, Mk, 1) = 127.5
                ImCtr.PresColor(ImCtr.Bnum, Mk, 2) = 127.5
                ImCtr.PresColor(ImCtr.Bnum, Mk, 3) = 127.5
            Next
        Else
            ColGapVert = Heave_Hyd * 2
            For Mk = 1 To Pnum
                PresWave = PresAmp(Mk) * Cos(Ti / Lambda * 2 * PI + PresPha(Mk))
                ' Maps a pressure from -max to +max onto 0 to 255. With a maximum of 10 and a
                ' pressure of 5 this gives 191.25, stored as 191, and the third channel becomes
                ' 64.
                PresColSwing = (0.5 + PresWave / (ColGapVert)) * 255
                If PresColSwing > 255 Then
                    PresColSwing = 255
                ElseIf PresColSwing < 0 Then
                    PresColSwing = 0
                End If
                PresColHeave = 255 - PresColSwing
                ' The middle channel peaks where the instantaneous pressure is zero. In the
                ' example above it gives 127.5, which converts to 128.
                PresColSurge = (1 - (Abs(PresWave) / Heave_Hyd)) * 255

                If PresColSurge > 255 Then
                    PresColSurge = 255
                ElseIf PresColSurge < 0 Then
                    PresColSurge = 0
                End If
                ImCtr.PresColor(ImCtr.Bnum, Mk, 1) = PresColSwing
                ImCtr.PresColor(ImCtr.Bnum, Mk, 2) = PresColSurge
                ImCtr.PresColor(ImCtr.Bnum, Mk, 3) = PresColHeave

            Next
        End If

        ' ----- Total number of variables for the Pressures -----
        ImCtr.PresColor(ImCtr.Bnum, 0, 0) = Pnum

    End Sub

    ''' <summary>
    ''' Same panel colouring as PresDist_Video, but from amplitude alone with no time term. It
    ''' writes the same PresColor layout, including the panel count at index (Bnum, 0, 0).
    ''' </summary>
    Private Sub PresDist_Plot(ByVal BN, ByVal Pnum)
        Dim PresSurge(Pnum) As Double
        Dim PresSwing, PresHeave, PresMid As Integer
        Dim EPSX, EPSY, Max_Pres, HzNum As Double
        Dim PresPha() As Double

        Max_Pres = 0
        ReDim PresPha(Pnum)
        For Mk = 1 To Pnum
            EPSX = PresDistZ(BN, Mk).Real + PresDistN(BN, Mk).Real + PresDistX(BN, Mk).Real + PresDistY(BN, Mk).Real
            EPSY = PresDistZ(BN, Mk).Imaginary + PresDistN(BN, Mk).Imaginary + PresDistX(BN, Mk).Imaginary + PresDistY(BN, Mk).Imaginary

            PresSurge(Mk) = (EPSX ^ 2 + EPSY ^ 2) ^ 0.5
            PresPha(Mk) = Atan2(EPSY, EPSX)

            If Max_Pres < PresSurge(Mk) Then
                Max_Pres = PresSurge(Mk)
            End If
        Next

        If Max_Pres = 0 Then
            For Mk = 1 To Pnum
                ImCtr.PresColor(ImCtr.Bnum, Mk, 1) = 127.5
                ImCtr.PresColor(ImCtr.Bnum, Mk, 2) = 127.5
                ImCtr.PresColor(ImCtr.Bnum, Mk, 3) = 127.5
            Next
        Else
            HzNum = Max_Pres / 2
            For Mk = 1 To Pnum
                ' This reduces to amplitude divided by maximum times 255. Amplitudes lie between 0
                ' and the maximum, so no clamping is needed.
                PresSwing = (1 - ((Max_Pres - PresSurge(Mk)) / Max_Pres)) * 255

                PresHeave = 255 - PresSwing
                ' Peaks at half the maximum amplitude. With a maximum of 8 and an amplitude of 2,
                ' HzNum is 4, so the result is 0.5 times 255 = 127.5, stored as 128, and the first
                ' channel is 64.
                PresMid = (1 - (Abs(HzNum - PresSurge(Mk)) / HzNum)) * 255

                ImCtr.PresColor(ImCtr.Bnum, Mk, 1) = PresSwing
                ImCtr.PresColor(ImCtr.Bnum, Mk, 2) = PresMid
                ImCtr.PresColor(ImCtr.Bnum, Mk, 3) = PresHeave

            Next
        End If

        ' ----- Total number of variables for the Pressures -----
        ImCtr.PresColor(ImCtr.Bnum, 0, 0) = Pnum

    End Sub

End Class

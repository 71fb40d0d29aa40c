' Writes per-body text result files under FolderAdd\Model_<n> from arrays held elsewhere in the
' form. Write_MorisonForceDamp writes two files with the same columns, one from the single-body
' arrays and one from the interaction arrays, giving damping terms and the magnitude and phase of
' two forces and their difference. Write_ChkResult writes six values per wavelength for one body.
' Both take the wavelength count from Wlength(0) and the wavelengths from Wlength(1) onward.
Imports System.IO
Imports System.Numerics
Imports System.Text

Partial Public Class Main_Form
    Inherits Form
    'Global Definitions
    '----------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------
    Private Sub Write_MorisonForceDamp(ByVal Bn, ByVal SingForceAcc, ByVal SingForceMor, ByVal SingDampMor, ByVal TotForceAcc, ByVal TotForceMor, ByVal TotDampMor)
        'Write Result File
        Dim FileName As String = FolderAdd & "\Model_" & Bn & "\Mor_Single"
        ' One builder holds each file's text in turn and is written out in a single call, then
        ' cleared before the next file.
        Dim S As New Text.StringBuilder
        ' Any existing file is deleted first, so the file holds only this run's output.
        If My.Computer.FileSystem.FileExists(FileName) Then
            My.Computer.FileSystem.DeleteFile(FileName)
        End If
        Using objWriter As New System.IO.StreamWriter(FileName)
            S.AppendLine("WaveLgtNo: " & Wlength(0) & "   All Nondimensional")
            S.AppendLine("WaveLength Diffraction_Damp Viscous_Damp Tot_Damp Diff_Force_Mag Diff_Force_Phs Mor_Force_Mag Mor_Force_Phs Total_Force_Mag Total_Force_Phs")
            Dim i As Double
            ' Rows run from index 1 to the count in Wlength(0); if that count is zero, only the
            ' two header lines are written.
            For i = 1 To Wlength(0)
                Dim FDiff, FDiffMag, FDiffPhs, FMor, FMorMag, FMorPhs, FTotMag, FTotPhs As Double
                ' The Tot_Damp column is the (3,3) entry of Damping plus the viscous term for this
                ' body and wavelength.
                FDiff = Damping(Bn, i, 3, 3) + SingDampMor(Bn, i)
                FDiffMag = Complex.Abs(SingForceAcc(Bn, i))
                ' Phases come from Atan2 in radians within -π to π; a force of 0-1i gives
                ' Atan2(-1, 0) = -1.5708.
                FDiffPhs = Math.Atan2((SingForceAcc(Bn, i)).Imaginary(), (SingForceAcc(Bn, i)).Real())
                FMorMag = Complex.Abs(SingForceMor(Bn, i))
                FMorPhs = Math.Atan2((SingForceMor(Bn, i)).Imaginary(), (SingForceMor(Bn, i)).Real())
                Dim SingForceTot As Complex
                ' The total force is the Morison force subtracted from the other force, not added
                ' to it. For example, 3+0i minus 1+4i gives 2-4i, with magnitude √20 ≈ 4.472.
                SingForceTot = SingForceAcc(Bn, i) - SingForceMor(Bn, i)
                FTotMag = Complex.Abs(SingForceTot)
                FTotPhs = Math.Atan2(SingForceTot.Imaginary(), SingForceTot.Real())
                S.AppendLine(Wlength(i) & " " & Damping(Bn, i, 3, 3) & " " & SingDampMor(Bn, i) & " " & FDiff & " " & FDiffMag & " " & FDiffPhs & " " & FMorMag & " " & FMorPhs & " " & FTotMag & " " & FTotPhs)
            Next
            objWriter.Write(CrLfText(S.ToString()))
        End Using
        S.Clear()
        ' The second file uses the same layout as Mor_Single but reads the TotForceAcc,
        ' TotForceMor and TotDampMor arrays.
        FileName = FolderAdd & "\Model_" & Bn & "\Mor_Interaction"
        If My.Computer.FileSystem.FileExists(FileName) Then
            My.Computer.FileSystem.DeleteFile(FileName)
        End If
        Using objWriter As New System.IO.StreamWriter(FileName)
            S.AppendLine("WaveLgtNo: " & Wlength(0) & "   All Nondimensional")
            S.AppendLine("WaveLength Diffraction_Damp Viscous_Damp Tot_Damp Diff_Force_Mag Diff_Force_Phs Mor_Force_Mag Mor_Force_Phs Total_Force_Mag Total_Force_Phs")
            Dim i As Double
            For i = 1 To Wlength(0)
                Dim FDiff, FDiffMag, FDiffPhs, FMor, FMorMag, FMorPhs, FTotMag, FTotPhs As Double
                FDiff = Damping(Bn, i, 3, 3) + TotDampMor(Bn, i)
                FDiffMag = Complex.Abs(TotForceAcc(Bn, i))
                FDiffPhs = Math.Atan2((TotForceAcc(Bn, i)).Imaginary(), (TotForceAcc(Bn, i)).Real())
                FMorMag = Complex.Abs(TotForceMor(Bn, i))
                FMorPhs = Math.Atan2((TotForceMor(Bn, i)).Imaginary(), (TotForceMor(Bn, i)).Real())
                Dim SingForceTot As Complex
                SingForceTot = TotForceAcc(Bn, i) - TotForceMor(Bn, i)
                FTotMag = Complex.Abs(SingForceTot)
                FTotPhs = Math.Atan2(SingForceTot.Imaginary(), SingForceTot.Real())
                S.AppendLine(Wlength(i) & " " & Damping(Bn, i, 3, 3) & " " & TotDampMor(Bn, i) & " " & FDiff & " " & FDiffMag & " " & FDiffPhs & " " & FMorMag & " " & FMorPhs & " " & FTotMag & " " & FTotPhs)
            Next
            objWriter.Write(CrLfText(S.ToString()))
        End Using
        S.Clear()
    End Sub
    ''' <summary>
    ''' Writes InteractionChkForce for body I, with one row per wavelength and columns 1 to 6 of
    ''' ReData in the Surge-to-Yaw order given by the header.
    ''' </summary>
    Private Sub Write_ChkResult(ByVal I, ByVal ReData)
        'Write InteractionChkFile
        Dim FileName As String = FolderAdd & "\Model_" & I & "\InteractionChkForce"
        Dim S As New Text.StringBuilder
        If My.Computer.FileSystem.FileExists(FileName) Then
            My.Computer.FileSystem.DeleteFile(FileName)
        End If
        Using objWriter As New System.IO.StreamWriter(FileName)
            ' The header gives the wave-angle count from WAng(0), but rows are written only per
            ' wavelength, with no loop over angles.
            S.AppendLine("WaveLgtNo: " & Wlength(0) & " WaveAngletNo: " & WAng(0))
            S.AppendLine("WaveLength Surge(Amp) Sway(Amp) Heave(Amp) Roll(Amp) Pitch(Amp) Yaw(Amp)")
            Dim j As Double
            For j = 1 To Wlength(0)
                S.AppendLine(Wlength(j) & " " & ReData(I, j, 1) & " " & ReData(I, j, 2) & " " & ReData(I, j, 3) & " " & ReData(I, j, 4) & " " & ReData(I, j, 5) & " " & ReData(I, j, 6))
            Next
            objWriter.Write(CrLfText(S.ToString()))
        End Using
        S.Clear()
    End Sub
    '----------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------
End Class

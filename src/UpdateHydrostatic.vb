' Reads hull particulars from this form's text boxes, derives non-dimensional ratios, and writes
' them as labelled lines to the Hydrostatic file of the model chosen on Main_Form. The single
' click handler builds the whole text in a StringBuilder, replaces any existing file, then calls
' Main_Form's list refresh, restores the model selection and closes.
Imports System.IO
Public Class UpdateHydrostatic

    Private Sub update_hydrosta_Click(sender As Object, e As EventArgs) Handles update_hydrosta.Click
        Dim project_path As String = Main_Form.ProjectFolder.Text
        Dim path As String
        ' With no model chosen, control jumps to the end, so nothing is read or written.
        If Main_Form.ComboB_Model_Sel.SelectedItem = Nothing Then
            GoTo 99
        End If
        Dim Shortened_Model As String = Main_Form.ComboB_Model_Sel.SelectedItem.ToString
        ' The selected item must carry six characters before the number, e.g. "Model_3" gives 3
        ' and the path ...\Model_3\Hydrostatic.
        Dim SMNUMBER As Integer = CInt(Shortened_Model.Remove(0, 6))
        path = project_path & "\Model_" & SMNUMBER & "\Hydrostatic"
        Dim Used_Len As Double = EXP_Len.Text
        Dim Used_Vol As Double = Exp_Vol.Text
        Dim Used_Area As Double = EXP_WAREA.Text
        Dim Rnon As Double
        Dim Dnon As Double
        Dim AWLVOL As Double
        ' Example: length 2, volume 0.5 and area 1 give RNON 8/0.5 = 16, DNON 4/1 = 4 and AWLVOL
        ' 2/0.5 = 4.
        Rnon = (Used_Len ^ 3) / Used_Vol
        Dnon = (Used_Len ^ 2) / Used_Area
        AWLVOL = (Used_Area * Used_Len) / Used_Vol
        Dim writingfile As New System.Text.StringBuilder
        ' Putting all That has been written into one
        writingfile.AppendLine("Length: " & EXP_Len.Text)
        writingfile.AppendLine("Breadth: " & EXP_BRD.Text)
        writingfile.AppendLine("CB: " & EXP_CB.Text)
        writingfile.AppendLine("CW: " & EXP_CW.Text)
        ' Gyration radii, OG and metacentric heights are divided by length so they are stored
        ' non-dimensional, while length, breadth, volume and area are written as typed.
        writingfile.AppendLine("KXX: " & CDbl(EXP_KXX.Text) / Used_Len)
        writingfile.AppendLine("KYY: " & CDbl(EXP_KYY.Text) / Used_Len)
        writingfile.AppendLine("KZZ: " & CDbl(EXP_KZZ.Text) / Used_Len)
        writingfile.AppendLine("OG: " & CDbl(OG_SEMI.Text) / Used_Len)
        writingfile.AppendLine("GML: " & CDbl(EXP_GML.Text) / Used_Len)
        writingfile.AppendLine("GMB: " & CDbl(EXP_GMT.Text) / Used_Len)
        writingfile.AppendLine("Volume: " & Exp_Vol.Text)
        writingfile.AppendLine("WaterplanArea: " & EXP_WAREA.Text)
        writingfile.AppendLine("RNON: " & Rnon)
        writingfile.AppendLine("DNON: " & Dnon)
        writingfile.AppendLine("AWLVOL: " & AWLVOL)
        writingfile.AppendLine("Initial_Surge_Position: " & Post_Surge.Text)
        writingfile.AppendLine("Initial_Sway_Position: " & Post_Sway.Text)
        writingfile.AppendLine("Heading_Angle: " & HeadAngle.Text)
        writingfile.AppendLine(MType.MName)
        writingfile.AppendLine("All Number Already non-dimensional except Initial_Surge_Position and Initial_Sway_Position")
        ' The old file goes only once every box has converted, so a value that fails to convert
        ' leaves this model's Hydrostatic file as it was.
        If My.Computer.FileSystem.FileExists(path) Then
            My.Computer.FileSystem.DeleteFile(path)
        End If
        Using writer As StreamWriter = New StreamWriter(path)
            writer.Write(CrLfText(writingfile.ToString()))
        End Using
        writingfile.Clear()
        Main_Form.Arrangement_List()
        ' Reselects the model that was chosen when the click began, after the list refresh call.
        Main_Form.ComboB_Model_Sel.SelectedItem = (Shortened_Model)
        Close()
99:
    End Sub
End Class

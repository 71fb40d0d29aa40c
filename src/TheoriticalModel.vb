' A Windows form where the user picks a model correction method and enters viscous damping data
' for each model. The method is either viscous damping or a linearized Morison drag equation, and
' the two checkboxes exclude each other. On load it builds the list columns and restores the
' choice from SetChk.Status(3). Checking the viscous box reads each model's ViscousData file into
' the list. Unchecking it writes the rows back and clears the list. On close it records a status
' code, saves the rows, rewrites the General\ProjStat file and calls Main_Form.MatheModelInfor.
Imports System.IO

Public Class TheoriticalModel
    Private objLI As ListViewItem
    Dim FolderAdd As String

    Public Sub New()

        ' The folder is read once, at construction, so later edits to Main_Form.ProjectFolder do
        ' not reach this form.
        FolderAdd = Main_Form.ProjectFolder.Text

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub Visc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Visc.CheckedChanged
        If Visc.Checked Then
            ' Setting Morison.Checked raises Morison_CheckedChanged, which leaves Visc alone
            ' because Morison is now unchecked.
            If Morison.Checked Then Morison.Checked = False
        End If

        If Visc.Checked Then
            PanelViscCor.Show()
            Show_ViscousData()
        Else
            PanelViscCor.Hide()
            ' SaveViscous reads the list, so it must run before the list is cleared or the entered
            ' rows are lost.
            SaveViscous()
            List_ModelData.Items.Clear()
        End If

        ' When Morison is checked, this handler leaves the label alone; Morison_CheckedChanged
        ' sets it instead.
        If Not Morison.Checked And Not Visc.Checked Then
            Sel_MathCor.Text = "Selected Model Correction Method:" & Chr(13) & Chr(10) & "No"
        ElseIf Visc.Checked Then
            Sel_MathCor.Text = "Selected Model Correction Method:" & Chr(13) & Chr(10) & "Viscous Damping Correction"
        End If
    End Sub

    ''' <summary>
    ''' Counts only the tokens that pass the letter/digit/punctuation test and returns the one at
    ''' zero-based position Post among them, converted to Double. For example, the tokens
    ''' "5","2.1","1" with Post 1 give 2.1. If too few tokens qualify, the result stays 0.
    ''' </summary>
    Private Function TextNumber(ByVal General, ByVal Post)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim NewString As Double
        For j = j To (((General.Length) - 1))
            If Char.IsLetterOrDigit(General(j)) Or Char.IsPunctuation(General(j)) Then
                If i = Post Then
                    NewString = General(j)
                    Exit For
                Else
                    i = i + 1
                End If
            End If
        Next

        Return NewString
    End Function

    Private Sub Show_ViscousData()
        Dim i As Integer
        Dim TheString, TheFile As String
        Dim StrSplit As String()
        Dim StrSplit2 As String()
        Dim srVis As System.IO.StreamReader


        List_ModelData.Items.Clear()

        ' Status(1) is the number of models, so there is one row per model, and the row index plus
        ' one is the model number.
        For i = 1 To (SetChk.Status(1))
            objLI = List_ModelData.Items.Add(i)

            TheFile = FolderAdd & "\Model_" & i & "\ViscousData"

            If My.Computer.FileSystem.FileExists(TheFile) Then
                srVis = New System.IO.StreamReader(TheFile)
                TheString = srVis.ReadToEnd
                srVis.Close()

                ' Element 0 is the header line written by SaveViscous and element 1 is the values
                ' line. That line is split on whitespace, and TextNumber picks its first three
                ' qualifying tokens.
                StrSplit2 = TheString.Split(vbCr)

                StrSplit = StrSplit2(1).Split()
                'DampingRatio(%) NaturalPeriod(Sec) Multiplier
                objLI.SubItems.Add(TextNumber(StrSplit, 0))
                objLI.SubItems.Add(TextNumber(StrSplit, 1))
                objLI.SubItems.Add(TextNumber(StrSplit, 2))
            Else
                ' Blank subitems keep each row at four columns, so SaveViscous, ConfirmMath and
                ' FormClosed can index SubItems(1) to (3). A blank damping ratio marks a model
                ' with no data.
                objLI.SubItems.Add("")
                objLI.SubItems.Add("")
                objLI.SubItems.Add("")
            End If
        Next

    End Sub

    Private Sub SaveViscous()
        Dim NewSave As String
        Dim i As Integer


        For i = 1 To (SetChk.Status(1))
            ' In a VB string comparison Nothing equals "", so a row with an empty damping ratio is
            ' skipped and any existing file for that model stays as it was.
            If List_ModelData.Items(i - 1).SubItems(1).Text <> Nothing Then
                NewSave = FolderAdd & "\Model_" & i & "\ViscousData"

                If My.Computer.FileSystem.FileExists(NewSave) Then
                    My.Computer.FileSystem.DeleteFile(NewSave)
                End If

                Dim sb As New System.Text.StringBuilder

                Using outputFile = New System.IO.StreamWriter(NewSave)
                    'DampingRatio(%) NaturalPeriod(Sec) Multiplier
                    sb.AppendLine("DampingRatio(%) NaturalPeriod(Sec) Multiplier")

                    ' A blank natural period is written as "0", and the other two values are
                    ' written as typed; a row holding "5", "" and "1.2" becomes "5 0 1.2".
                    sb.AppendLine(List_ModelData.Items(i - 1).SubItems(1).Text & " " & If(List_ModelData.Items(i - 1).SubItems(2).Text = "", "0", List_ModelData.Items(i - 1).SubItems(2).Text) & " " & List_ModelData.Items(i - 1).SubItems(3).Text)

                    outputFile.Write(CrLfText(sb.ToString()))
                End Using
                sb.Clear()
            End If
        Next


    End Sub

    Private Sub Morison_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Morison.CheckedChanged
        If Morison.Checked Then
            If Visc.Checked Then Visc.Checked = False
        End If


        If Not Morison.Checked And Not Visc.Checked Then
            Sel_MathCor.Text = "Selected Model Correction Method:" & Chr(13) & Chr(10) & "No"
        ElseIf Morison.Checked Then
            Sel_MathCor.Text = "Selected Model Correction Method:" & Chr(13) & Chr(10) & "Linearized Morison Drag Equation"
        End If
    End Sub

    ''' <summary>
    ''' These arrays are filled by Header_ModelData, and their indexes match the list's column and
    ''' subitem indexes.
    ''' </summary>
    Public Headers() As String
    Public TagName() As String
    Public TagWidth() As Integer
    Public TagPosition() As HorizontalAlignment

    Private Sub Header_ModelData(ByVal View0)
        Dim i As Integer
        Dim getv As Integer = 3
        ReDim Headers(getv)
        ReDim TagName(getv)
        ReDim TagPosition(getv)
        ReDim TagWidth(getv)

        ' Column 0 holds the model number, so the data columns 1 to 3 line up with SubItems(1) to
        ' (3).
        Headers(0) = "Model No"
        TagWidth(0) = 100
        TagPosition(0) = HorizontalAlignment.Left
        TagName(0) = "string"

        Headers(1) = "Damping Ratio (%)"
        TagWidth(1) = 150
        TagPosition(1) = HorizontalAlignment.Left
        TagName(1) = "string"

        Headers(2) = "Natural Frequency (Sec)"
        TagWidth(2) = 150
        TagPosition(2) = HorizontalAlignment.Left
        TagName(2) = "string"

        Headers(3) = "Multiplier"
        TagWidth(3) = 150
        TagPosition(3) = HorizontalAlignment.Left
        TagName(3) = "string"

        With View0
            .View = View.Details
            For i = 0 To getv
                .Columns.Add(Headers(i), TagWidth(i), TagPosition(i))
                .Columns(i).Tag = TagName(i)
            Next i
        End With
    End Sub

    Private Sub TheoriticalModel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Header_ModelData(List_ModelData)
        ' Codes 2 and 4 both mean viscous damping (4 means some data is missing) and 3 means
        ' Morison. Any other value leaves both boxes unchecked. Checking Visc here fires its
        ' handler, which needs the columns built on the line above.
        If SetChk.Status(3) = 2 Or SetChk.Status(3) = 4 Then
            Visc.Checked = True
        ElseIf SetChk.Status(3) = 3 Then
            Morison.Checked = True
        End If

    End Sub

    Private Sub Btn_AddViscous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_AddViscous.Click
        ' Only the focused row is updated, and the three text boxes are copied as typed.
        If List_ModelData.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim i = List_ModelData.FocusedItem.Index
        List_ModelData.Items(i).SubItems(1).Text = DamRat.Text
        List_ModelData.Items(i).SubItems(2).Text = NatFre.Text
        List_ModelData.Items(i).SubItems(3).Text = Mult.Text
    End Sub

    Private Sub ConfirmMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmMath.Click
        Dim i As Integer
        ' Closing is blocked only when viscous damping is chosen and some model lacks a damping
        ' ratio.
        If Visc.Checked Then
            For i = 1 To SetChk.Status(1)
                If List_ModelData.Items(i - 1).SubItems(1).Text = Nothing Then
                    MsgBox("Please Give all Viscous Damping Data to All Constructed Model or Select other Mathematical Model")
                    Exit Sub
                End If
            Next
        End If

        If Sel_Interaction.Checked Then
            SetChk.Sel_Inter = 1
        Else
            SetChk.Sel_Inter = 0
        End If

        Me.Close()
    End Sub

    Private Sub TheoriticalModel_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Status(3) codes: 1 none, 2 viscous with all data, 3 Morison, 4 viscous with data
        ' missing. SaveViscous still runs for code 4, so the rows that are filled in are kept.
        If Visc.Checked Then
            SetChk.Status(3) = 2
            For i = 1 To SetChk.Status(1)
                If List_ModelData.Items(i - 1).SubItems(1).Text = Nothing Then
                    MsgBox("Viscous damping of some/all model is no completed, you must provide this data before execution later")
                    SetChk.Status(3) = 4
                    Exit For
                End If
            Next
            SaveViscous()
        ElseIf Morison.Checked Then
            SetChk.Status(3) = 3
        Else
            SetChk.Status(3) = 1
        End If

        Dim NewSave As String

        ' ProjStat is rebuilt from SetChk: four title/status lines, then the interaction flag.
        ' Sel_Inter changes only in ConfirmMath_Click, so any other way of closing writes its
        ' earlier value.
        NewSave = FolderAdd & "\General\ProjStat"

        If My.Computer.FileSystem.FileExists(NewSave) Then
            My.Computer.FileSystem.DeleteFile(NewSave)
        End If

        Dim sb As New System.Text.StringBuilder

        Using outputFile = New System.IO.StreamWriter(NewSave)
            sb.AppendLine(SetChk.Title(1) & " " & (SetChk.Status(1)))
            sb.AppendLine(SetChk.Title(2) & " " & (SetChk.Status(2)))
            sb.AppendLine(SetChk.Title(3) & " " & (SetChk.Status(3)))
            sb.AppendLine(SetChk.Title(4) & " " & (SetChk.Status(4)))
            sb.AppendLine("Interaction " & (SetChk.Sel_Inter))
            outputFile.Write(CrLfText(sb.ToString()))
        End Using
        sb.Clear()
        Main_Form.MatheModelInfor()
    End Sub
End Class

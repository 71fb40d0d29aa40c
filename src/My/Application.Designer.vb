Namespace My

    ' The application framework's start: Main_Form's default instance is the main window, since the
    ' other forms reach it through that instance.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Diffraction_Simulation.Main_Form
        End Sub
    End Class

End Namespace

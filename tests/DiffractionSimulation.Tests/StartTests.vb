''' <summary>
''' Checks that the program's normal start shows Main_Form's default instance with its run button
''' disabled: a timer, ticking while the start's message loop runs, records these facts and closes
''' the window so the start returns and the asserts run.
''' </summary>
Public Class StartTests

    <Fact>
    Sub TheStartOpensTheMainWindowWithRunDisabled()
        UI.Run(Sub()
                   ' runEnabled starts True so that the last assert fails if no tick ever reads
                   ' the button.
                   Dim opened As Main_Form = Nothing, isDefault As Boolean, runEnabled As Boolean = True
                   Dim probe As New Timer With {.Interval = 200}
                   AddHandler probe.Tick, Sub()
                                              opened = Application.OpenForms.OfType(Of Main_Form)().FirstOrDefault()
                                              If opened IsNot Nothing AndAlso opened.Visible Then
                                                  probe.Stop()
                                                  isDefault = opened Is UI.MainWindow
                                                  runEnabled = opened.Btn_RunExe.Enabled
                                                  opened.Close()
                                              End If
                                          End Sub
                   probe.Start()
                   Diffraction_Simulation.My.MyApplication.Main(New String() {})
                   Assert.NotNull(opened)
                   Assert.True(isDefault)
                   Assert.False(runEnabled)
               End Sub)
    End Sub

End Class

Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test's body on one thread that lives for the whole run: the forms' default
''' instances are kept per thread, and the forms reach each other through them.
''' </summary>
Friend Module UI
    Private ReadOnly Work As New BlockingCollection(Of Action)()
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each job As Action In Work.GetConsumingEnumerable()
                                    job()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>The main window as the program's start makes it: Main_Form's default instance.</summary>
    ReadOnly Property MainWindow As Main_Form
        Get
            Return Diffraction_Simulation.My.MyProject.Forms.Main_Form
        End Get
    End Property
End Module

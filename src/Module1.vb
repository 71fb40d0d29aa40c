Module Module1
    ''' <summary>
    ''' As a Structure this is a value type. Assigning MeshChk to a local copies the fields, but the
    ''' arrays inside stay shared, so writing into the copy's X also changes MeshChk.
    ''' </summary>
    Public Structure MeshPlot
        ''' <summary>
        ''' Every array field starts as Nothing and must be sized with ReDim before any element is
        ''' read or written.
        ''' </summary>
        Public X(,) As Double           'Predefined Coordinate of the model
        Public Y(,) As Double
        Public Z(,) As Double
        Public Panel(,,) As Integer     'Panel definition
        Public TotModel As Integer      'Total Model in Section
        Public Length As Double         'Length of Model element also used for Circle type
        Public Depth As Double          'Depth of Model element also used for Circle type
        Public NorVec(,,) As Double     'Normal Vector
        Public CallFrom As Integer      'condition from user define is call
    End Structure

    Public Structure ImageCtr
        Public Bnum As Integer
        Public Itype As Integer
        Public WLgt As Integer
        Public WAng As Integer
        Public EnerMot() As Double      'Energy value regarding to Motion
        Public WaveLPhs() As Double     'wave phase length regarding to wave length lambda
        Public PresColor(,,) As Double  'Array for surface panel and value for the Pressure
        Public ImageVideo As Integer
        Public FileName As String
        Public RotVal() As Double
        Public MoveVal() As Double
    End Structure

    Public Structure RadWPlot
        Public X(,) As Double           'Predefined Coordinate of the model
        Public Y(,) As Double
        Public WampCol(,,) As Double    'Wave Amplitude for each particle
        Public Panel(,,) As Integer     'Panel definition
        Public TotModel As Integer      'Total Model in Section
        Public Length As Double         'Length of Model element also used for Circle type
        Public Width As Double          'Width of Model element also used for Circle type
    End Structure

    ''' <summary>
    ''' The same rule holds for all array fields here. The scalar fields start at zero until set.
    ''' </summary>
    Public Structure RadCond
        Public PlaneXLgt(,) As Double   'x-Length of Plane from Wave Direction
        Public PlaneYLgt(,) As Double   'y-Length of Plane from Wave Direction
        Public PlaneNor(,) As Double    'Normal Vector of Wave
        Public PlaneTang(,) As Double   'Tangential Vector of Wave
        Public PlaneArcL(,) As Double   'Arc Length
        Public PlaneDst(,) As Double    'Horizontal Distance or Plane
        Public PlaneSegCoorX(,,) As Double      'Segment Coordinate for x-Wave Plane
        Public PlaneSegCoorY(,,) As Double      'Segment Coordinate for y-Wave Plane
        Public PlaneSegLgt(,) As Double         'Segment Measurement
        Public PlaneSegForX(,,) As Double       'Segment Force Point X
        Public PlaneSegForY(,,) As Double       'Segment Force Point Y
        Public StreamCoorX(,,) As Double        'All Stream Lines
        Public StreamCoorY(,,) As Double
        Public StreamA(,,) As Double
        Public StreamB(,,) As Double
        Public StreamC(,,) As Double
        Public PitchX As Double                 'Pitching in X-plane
        Public PitchZ As Double                 'Pitching in Z-Plane
        Public RollY As Double                  'Rolling in Y-Plane
        Public RollZ As Double                  'Rolling in Z-Plane
        Public YawX As Double                   'Yaw in X
        Public YawY As Double                   'Yaw in Y
        Public PitZEner As Double               'Energy for Pitching in Z-plane
        Public RolZEner As Double               'Energy for Rolling in Z-Plane
        Public YawXEner As Double               'Energy for Yaw in X
        Public YawYEner As Double               'Energy for Yaw in Y
        Public StreamLgtIni As Double           'Stream Length
    End Structure

    Public Structure SetupChk
        Public Title() As String
        Public Status() As Integer
        Public Sel_Inter As Integer
    End Structure

    Public Structure Hstatic
        Public MName As String
    End Structure

    ''' <summary>
    ''' The fields default to zero, so an unset GetPoint is the origin.
    ''' </summary>
    Public Structure TDPoint
        Public X As Double
        Public Y As Double
        Public Z As Double
    End Structure

    'Variable Global
    Public RM(3, 3) As Double
    ''' <summary>
    ''' These single instances live at module level, so every form reads and writes the same data,
    ''' and a change made in one place is seen everywhere without being passed along.
    ''' </summary>
    Public SetChk As SetupChk
    Public MType As Hstatic
    Public GetPoint As TDPoint
    Public MeshChk As MeshPlot
    Public RadPot As RadCond
    Public RadWav As RadWPlot
    Public ImCtr As ImageCtr
    ''' <summary>
    ''' Reads model Bn's HaskindNewman file (FileAdd, as Main_Form.WriteResult writes it) into
    ''' Radia and WExi(Bn, wave length, heading, mode 1..6), and the six words of its title line
    ''' into TableTitle(1..6). Blocks of six mode rows run wave length-major, heading-minor.
    ''' </summary>
    Public Sub Read_HaskindNewmanFile(ByVal FileAdd As String, ByVal Bn As Integer, ByVal NWL As Integer, ByVal NAng As Integer,
                                      ByVal Radia(,,,) As Numerics.Complex, ByVal WExi(,,,) As Numerics.Complex, ByVal TableTitle() As String)
        Dim Line() As String = IO.File.ReadAllText(FileAdd).Split(vbCr)
        Dim Words As Func(Of Integer, String()) = Function(N) Line(N).Split().Where(Function(W) W <> "").ToArray()
        Array.Copy(Words(2), 0, TableTitle, 1, 6)
        For IL As Integer = 1 To NWL
            For Iwa As Integer = 1 To NAng
                Dim RowNum As Integer = 3 + (6 + 3) * (NAng * (IL - 1) + Iwa - 1)
                For M As Integer = 1 To 6
                    Dim Val() As String = Words(RowNum + M - 1)
                    Radia(Bn, IL, Iwa, M) = New Numerics.Complex(CDbl(Val(1)), CDbl(Val(2)))
                    WExi(Bn, IL, Iwa, M) = New Numerics.Complex(CDbl(Val(3)), CDbl(Val(4)))
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The text with every line ending made CR LF: the program's readers split lines on CR, while
    ''' AppendLine and WriteLine end lines with LF alone under Mono.
    ''' </summary>
    Public Function CrLfText(ByVal Text As String) As String
        Return Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function
End Module

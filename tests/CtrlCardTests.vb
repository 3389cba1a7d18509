' What each call tells the card, read from the stand-in's trace (ADT8949_TRACE) or read back.
Public Class CtrlCardTests
    Implements IDisposable

    ''' <summary>
    ''' Points ADT8949_TRACE at a fresh temporary file, runs the action, then returns the lines the
    ''' card calls wrote there and deletes the file; the variable is cleared in Finally, so calls
    ''' made after the action are not traced.
    ''' </summary>
    Private Shared Function Traced(ByVal action As Action) As String()
        Dim path As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("ADT8949_TRACE", path)
        Try
            action()
        Finally
            Environment.SetEnvironmentVariable("ADT8949_TRACE", Nothing)
        End Try
        Dim lines As String() = File.ReadAllLines(path)
        File.Delete(path)
        Return lines
    End Function

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so a card count that a
    ''' test sets does not reach the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("ADT8949_CARDS", Nothing)
    End Sub

    <Fact>
    Public Sub InitCardResetsAxesOneToFourOnlyWhenACardIsFound()
        Environment.SetEnvironmentVariable("ADT8949_CARDS", "2")
        ' Each trace line is the call name, card 0, the axis and the value; the first line records
        ' the card start-up call.
        Dim expected As New List(Of String) From {"initial"}
        For axis As Integer = 1 To 4
            expected.AddRange({"set_command_pos 0 " & axis & " 0", "set_actual_pos 0 " & axis & " 0",
                               "set_startv 0 " & axis & " 1000", "set_speed 0 " & axis & " 1000", "set_acc 0 " & axis & " 625"})
        Next
        Assert.Equal(expected, Traced(Sub() Assert.Equal(2, CtrlCard.Init_Card())))
        Environment.SetEnvironmentVariable("ADT8949_CARDS", "0")
        ' With no card found, Init_Card returns 0 and writes nothing to the axes.
        Assert.Equal({"initial"}, Traced(Sub() Assert.Equal(0, CtrlCard.Init_Card())))
    End Sub

    <Fact>
    Public Sub SetupSpeedWritesDecelerationOnlyInContinuousMode()
        Dim form As MianForm = Demo.My.MyProject.Forms.MianForm
        ' With start speed 500 above speed 400, only the start speed and the speed are written,
        ' with no mode, acceleration or deceleration.
        Assert.Equal({"set_startv 0 2 500", "set_speed 0 2 400"},
                     Traced(Sub() CtrlCard.Setup_Speed(2, 500, 400, 30, 40, 1)))
        form.m_decFlag = 0
        Assert.Equal({"set_admode 0 2 1", "set_startv 0 2 400", "set_speed 0 2 400", "set_acc 0 2 30"},
                     Traced(Sub() CtrlCard.Setup_Speed(2, 400, 400, 30, 40, 1)))
        ' With m_decFlag set to 1, the same call also writes the deceleration 40 after the
        ' acceleration 30.
        form.m_decFlag = 1
        Assert.Equal({"set_admode 0 2 1", "set_startv 0 2 100", "set_speed 0 2 400", "set_acc 0 2 30", "set_dec 0 2 40"},
                     Traced(Sub() CtrlCard.Setup_Speed(2, 100, 400, 30, 40, 1)))
    End Sub

    <Fact>
    Public Sub StopRunStopsAtOnceInModeZeroElseDecelerates()
        ' Mode 0 stops the axis at once; mode 2 stops it by decelerating.
        Assert.Equal({"sudden_stop 0 3", "dec_stop 0 3"},
                     Traced(Sub()
                                CtrlCard.StopRun(3, 0)
                                CtrlCard.StopRun(3, 2)
                            End Sub))
    End Sub

    <Fact>
    Public Sub GetMoveStatusReadsOneAxisInModeZeroElseAllAxes()
        Dim value As Integer = -1
        Assert.Equal({"get_status 0 2"}, Traced(Sub() Assert.Equal(0, CtrlCard.Get_MoveStatus(2, value, 0))))
        Assert.Equal(0, value)
        value = -1
        ' In mode 1 the axis number is not used: axis 9 is accepted and the trace names only the
        ' card.
        Assert.Equal({"get_inp_status 0"}, Traced(Sub() Assert.Equal(0, CtrlCard.Get_MoveStatus(9, value, 1))))
        Assert.Equal(0, value)
    End Sub

    <Fact>
    Public Sub SetupPosSetsCommandInModeZeroElseActualAndGetCurrentInfReadsThemBack()
        ' Mode 0 sets the command position and mode 2 the actual position; Get_CurrentInf reads
        ' both back with speed 0, returns 0 for axis 4 and returns 1 for axis 5.
        CtrlCard.Setup_Pos(4, 11, 0)
        CtrlCard.Setup_Pos(4, 22, 2)
        Dim logPos As Integer = -1, actPos As Integer = -1, speed As Integer = 99
        Assert.Equal(0, CtrlCard.Get_CurrentInf(4, logPos, actPos, speed))
        Assert.Equal({11, 22, 0}, {logPos, actPos, speed})
        Assert.Equal(1, CtrlCard.Get_CurrentInf(5, logPos, actPos, speed))
    End Sub
End Class

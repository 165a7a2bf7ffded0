''' <summary>
''' The chiller, stirrer and balance as InfinityDef builds them from block 25, through the board's
''' pass-through to the instrument stand-ins: a PolyScience chiller on port 1, the RALNOLIO stirrer
''' on port 2 and a Mettler balance on port 3.
''' </summary>
Public Class InstrumentTests
    Private Function Instruments() As InfinityDef
        Return Connect("Block25=%+)+#+&+###00000", "ChillerBath=18.25", "ChillerProbe=19.5", "StirrerTorque=10", "BalanceWeight=152.5")
    End Function

    <Fact>
    Public Sub TheChillerStartsKeepsItsSetpointAndReadsItsTemperatures()
        Dim Chiller = Instruments().Chiller
        Assert.True(Chiller.Initialize())
        Assert.Equal("1", StateValue("ChillerRun"))
        Assert.True(Chiller.SetSetpoint(25.5))
        Assert.Equal(25.5, Chiller.GetSetpoint())
        Chiller.SetSetpoint(300)
        ' A setpoint of 300 reads back as 200.
        Assert.Equal(200.0, Chiller.GetSetpoint())
        Assert.Equal({18.25, 19.5}, {Chiller.GetTemperature(), Chiller.GetExternalProbeTemperature()})
        Chiller.SetPumpSpeed(90)
        Chiller.SetHighAlarm(30)
        Chiller.SetLowAlarm(-5)
        Assert.Equal({"70", "30.00", "-5.00"}, {StateValue("ChillerSM"), StateValue("ChillerSH"), StateValue("ChillerSL")})
        Chiller.StopChiller()
        Assert.Equal("0", StateValue("ChillerRun"))
    End Sub

    <Fact>
    Public Sub TheStirrerRunsAtItsSpeedReadsTorqueStopsAndIsReleased()
        Dim Stirrer = Instruments().Stirrer
        Assert.True(Stirrer.Initialize())
        Assert.True(Stirrer.SetSpeed(250))
        Assert.Equal(250, Stirrer.GetSpeed())
        Assert.Equal(10 * 0.70615, Stirrer.GetTorque(), 6)
        Stirrer.SetSpeed(900)
        Assert.Equal(800, Stirrer.GetSpeed())
        Stirrer.StopStirrer()
        Assert.Equal(0, Stirrer.GetSpeed())
        ' A new speed is set after the stop, and ReleaseRemote must still leave the stirrer not in
        ' use.
        Stirrer.SetSpeed(100)
        Stirrer.ReleaseRemote()
        Assert.False(Stirrer.Inuse)
    End Sub

    <Fact>
    Public Sub TheBalanceWeighsAndTares()
        Dim Balance = Instruments().Balance
        Balance.Initialize()
        Assert.Equal(152.5, Balance.GetWeight())
        Balance.Tare()
        SetState("BalanceWeight=160.25")
        ' The tare at 152.5 is taken off the later weight: 160.25 − 152.5 = 7.75.
        Assert.Equal(7.75, Balance.GetImmediateWeight())
    End Sub

    <Fact>
    Public Sub ThePortsGridShowsTheInstrumentsAndTheirBoardPorts()
        Using Form = OpenBoard("Block25=%+)+#+&+###00000")
            ' The fourth row has no instrument, so the port column is checked only for the first
            ' three rows.
            Assert.Equal({"PolyScience Chiller", "J-GARLENOR OHS Stirrer", "Mettler Balance", "None"}, Enumerable.Range(0, 4).Select(Function(r) Form.dgvPorts.Rows(r).Cells(0).Value.ToString))
            Assert.Equal({"Inf, Port 1", "Inf, Port 2", "Inf, Port 3"}, Enumerable.Range(0, 3).Select(Function(r) Form.dgvPorts.Rows(r).Cells(2).Value.ToString))
        End Using
    End Sub
End Class

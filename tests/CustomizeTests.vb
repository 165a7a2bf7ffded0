''' <summary>The Customize screen against the board stand-in.</summary>
Public Class CustomizeTests
    <Fact>
    Public Sub CustomizeShowsTheSettingsAndWritesBackWhatChanged()
        Main.Infinity = Connect("PCACG=2500", "PCAHR=500", "Memory256=49")
        Dim Atm = Main.Infinity.Configuration.DVRData.SetATMtoZero
        Dim Path = Main.DefaultPath
        Dim Customize As New frmCustomize
        Customize.Show()
        ' The board's PCACG of 2500 is shown divided by 1000 and PCAHR's 500 divided by 10000, so
        ' the gain entry of 3 below is written back as 3000.
        Assert.Equal({"2.5", "0.05", Path}, {Customize.txbGain.Text, Customize.txbHysteresis.Text, Customize.txbDefaultPath.Text})
        Assert.Equal({True, Atm}, {Customize.rdoEnableGMP.Checked, Customize.ckbSetAtm.Checked})

        Customize.txbGain.Text = "3"
        Customize.ckbSetAtm.Checked = Not Atm
        Customize.txbDefaultPath.Text = "/tmp/logs"
        Customize.rdoStandard.Checked = True
        ' Choosing the standard mode writes Memory256 at once, 49 becoming 48, before the form
        ' closes.
        Assert.Equal("48", StateValue("Memory256"))
        ' A hysteresis left as shown is not written back over the board's.
        SetState("PCAHR=700")
        Customize.Close()

        Assert.Equal({"3000", "700"}, {StateValue("PCACG"), StateValue("PCAHR")})
        Assert.Equal("/tmp/logs", Main.DefaultPath)
        Main.DefaultPath = Path
        ' A fresh InfinityDef reads the board again, showing the toggled SetATMtoZero reached the
        ' board.
        Dim Again As New InfinityDef()
        Again.Initialize(Port)
        Assert.Equal(Not Atm, Again.Configuration.DVRData.SetATMtoZero)
    End Sub
End Class

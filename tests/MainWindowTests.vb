Imports LCU2042.NET

''' <summary>The main window against the unit stand-in, driven through its controls.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartShowsTheUnitsState()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            Dim FrqRx As RxControl.Digits = Field(Window, "FrqRx")
            ' The stub's RFf 01200000000 shows across eleven boxes, with its leading zero as _.
            Assert.Equal("_1200000000", Shown(FrqRx))
            ' The gain track bars run in tenths: RGg +28.0 gives 280 and TGg -08.0 gives -80.
            Assert.Equal(280, Window.TrkRx.Value)
            Assert.Equal(-80, Window.TrkTxO.Value)
            Assert.Equal("Rx IF: 140Mhz", Window.StsRIF.Text)
            Assert.Equal("DIR", Window.StsRIn.Text)
            Assert.Equal("NS: 20420117", Window.StsSer.Text)
            Assert.Equal(Link.PortName & "1", Window.StsCom.Text)
            Assert.Equal("LCU2042", Window.Text)
            Assert.False(Window.TrkTxI.Enabled)
            ' The start leaves the stub's values as they were.
            Assert.Equal("01200000000", Link.Held("RFf"))
            Assert.Equal("+28.0", Link.Held("RGg"))
            Window.Close()
        End Using
    End Sub
    <Fact>
    Public Sub RxFrequencyFromTheDigits()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            Dim FrqRx As RxControl.Digits = Field(Window, "FrqRx")
            Dim Box As TextBox() = Boxes(FrqRx)
            ' Of the eleven boxes, box 7 is the thousands digit, so Up adds 1000 and the unit
            ' takes 01200001000.
            Click(Box(7))
            Keys("Up")
            Assert.Equal("_1200001000", Shown(FrqRx))
            Assert.Equal("01200001000", Link.Held("RFf"))
            Click(Box(1))
            ' Typing from box 1 replaces the billions and hundred-millions digits: 1 and 3 give
            ' 1300001000.
            Xdo("type 13")
            Keys("Return")
            Assert.Equal("_1300001000", Shown(FrqRx))
            Assert.Equal("01300001000", Link.Held("RFf"))
            Click(Box(1))
            Xdo("type 2")
            ' Escape drops the typed 2, so both the shown value and the unit stay at 1300001000.
            Keys("Escape")
            Assert.Equal("_1300001000", Shown(FrqRx))
            ' Past the unit's upper limit the digits stop at it, and the unit takes that.
            Click(Box(1))
            Xdo("type 9")
            Keys("Return")
            Assert.Equal("_2150000000", Shown(FrqRx))
            Assert.Equal("02150000000", Link.Held("RFf"))
            Assert.Equal("LCU2042", Window.Text)
            ' With replies paused, the next step gets no answer and the window title reports it.
            Link.Pause(True)
            Click(Box(2))
            Keys("Down")
            Assert.Equal("LCU2042 - Communication Error !!!", Window.Text)
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TxFrequencyOnlyWithTransmitEnabled()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            ' Without TxEnable the Tx digits are disabled, so the window is started again with it.
            Assert.False(Boxes(Field(Window, "FrqTx"))(7).Enabled)
            Window.Close()
            Window = Link.Start(TxEnable:=True)
            Dim FrqTx As RxControl.Digits = Field(Window, "FrqTx")
            Dim Box As TextBox() = Boxes(FrqTx)
            Assert.True(Box(7).Enabled)
            Click(Box(7))
            ' X button 4 is the wheel turned up, stepping the thousands digit by one like the Up
            ' key.
            Xdo("click 4")
            Assert.Equal("_1450001000", Shown(FrqTx))
            Assert.Equal("01450001000", Link.Held("TFf"))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RxIfAndInversionLabels()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            Assert.False(Window.StsTIF.Visible)
            ' Each click toggles a setting: RFi 1 to 0 shows 70Mhz and RMi 1 to 2 shows INV, while
            ' without TxEnable the Tx IF label stays hidden.
            Click(Window.StsRIF)
            Assert.Equal("Rx IF:  70Mhz", Window.StsRIF.Text)
            Assert.Equal("0", Link.Held("RFi"))
            Click(Window.StsRIn)
            Assert.Equal("INV", Window.StsRIn.Text)
            Assert.Equal("2", Link.Held("RMi"))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TxLabelsAndAttenuator()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start(TxEnable:=True)
            Click(Window.StsTIF)
            Assert.Equal("Tx IF:  70Mhz", Window.StsTIF.Text)
            Assert.Equal("0", Link.Held("TFi"))
            Click(Window.StsTIn)
            Assert.Equal("INV", Window.StsTIn.Text)
            Assert.Equal("2", Link.Held("TMi"))
            Dim Tips As ToolTip = Field(Window, "Tooltip")
            Assert.Equal("Tx output attenuator: 15dB", Tips.GetToolTip(Window.StsAtt))
            ' The stub starts TGa at 1, shown as 15dB; the click unchecks it, sends 0 and turns
            ' the tooltip to OFF.
            Click(Window.StsAtt)
            Assert.False(Window.StsAtt.Checked)
            Assert.Equal("0", Link.Held("TGa"))
            Assert.Equal("Tx output attenuator: OFF", Tips.GetToolTip(Window.StsAtt))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GainTrackBars()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start(TxEnable:=True)
            Dim Tips As ToolTip = Field(Window, "Tooltip")
            Window.TrkRx.Focus()
            ' Each arrow key moves a bar by one, a tenth of a dB: 28.0 to 28.1, 0.0 to 0.1 and
            ' -8.0 to -8.1, sent in the stub's sign-and-two-digit form.
            Keys("Right")
            Assert.Equal("+28.1", Link.Held("RGg"))
            Assert.Equal("Rx gain level: 28.1", Tips.GetToolTip(Window.TrkRx))
            Window.TrkTxI.Focus()
            Keys("Right")
            Assert.Equal("+00.1", Link.Held("TGi"))
            Assert.Equal("Tx input gain level: 0.1", Tips.GetToolTip(Window.TrkTxI))
            Window.TrkTxO.Focus()
            Keys("Left")
            Assert.Equal("-08.1", Link.Held("TGg"))
            Assert.Equal("Tx output gain level: -8.1", Tips.GetToolTip(Window.TrkTxO))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MemoryPresetSavedWithShiftAndRecalled()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            Click(Window.StsRIF)
            ' Shift-click saves preset 2 in the unit (SCs 2), holding the Rx IF of 70Mhz from the
            ' click before.
            Click(Window.Mem2, "shift")
            Assert.Equal("2", Link.Held("SCs"))
            Assert.Equal("LCU2042", Window.Text)
            ' Toggled back to 140Mhz so that the recall below can show the preset's 70Mhz
            ' returning.
            Click(Window.StsRIF)
            Assert.Equal("Rx IF: 140Mhz", Window.StsRIF.Text)
            ' A plain click recalls preset 2 (SCg 2) and names the memory in the title.
            Click(Window.Mem2)
            Assert.Equal("2", Link.Held("SCg"))
            Assert.Equal("LCU2042 - Memory  2", Window.Text)
            Assert.Equal("Rx IF:  70Mhz", Window.StsRIF.Text)
            ' The recall leaves the Tx input gain bar disabled, since transmit is off.
            Assert.False(Window.TrkTxI.Enabled)
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ClosingSavesTheStateAndTheNextStartRestoresIt()
        Dim Top As Integer
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            Click(Boxes(Field(Window, "FrqRx"))(7))
            Keys("Up")
            Click(Window.StsRIn)
            Window.TrkRx.Focus()
            Keys("Right")
            ' Closing stores the frequency, inversion, gain and window position for the next
            ' start.
            Top = Window.Top
            Window.Close()
        End Using
        ' A new stub starts from its initial values, so its held values below can only come from
        ' the second start pushing what was saved.
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start(Fresh:=False)
            Assert.Equal("_1200001000", Shown(Field(Window, "FrqRx")))
            Assert.Equal("INV", Window.StsRIn.Text)
            Assert.Equal(281, Window.TrkRx.Value)
            Assert.Equal(Top, Window.Top)
            Assert.Equal("01200001000", Link.Held("RFf"))
            Assert.Equal("2", Link.Held("RMi"))
            Assert.Equal("+28.1", Link.Held("RGg"))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NameArgumentKeepsItsOwnSettings()
        Using Link As New UnitLink()
            ' The plain LCU2042 key points at a port that does not exist, and only LCU2042_BENCH
            ' has the link, so the bench title appearing shows that the argument chose its own
            ' key.
            Call New RxControl.Settings("LCU2042", "SOFTWARE\RxControl").Save("Serial", Link.Dir & "/NONE")
            Call New RxControl.Settings("LCU2042_BENCH", "SOFTWARE\RxControl").Save("Serial", Link.PortName)
            Dim Started As Process = Program("bench")
            Dim Found As Boolean = WaitFor("^LCU2042_BENCH$")
            Started.Kill()
            Assert.True(Found)
        End Using
    End Sub
End Class

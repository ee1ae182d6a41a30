''' <summary>LCU2042_P against the unit stand-in on a pty.</summary>
Public Class LinkTests
    <Fact>
    Public Sub InitReadsTheUnitAndPushesTheSavedState()
        Using Link As New UnitLink()
            Dim Saved As RxControl.Settings = Link.Settings()
            Saved.Save("RxFrq", 1300000000L)
            Saved.Save("RxGain", 12.5)
            Saved.Save("RxIF70", True)
            Saved.Save("TxGainO", -3.5)
            Dim LCU_P As LCU2042.NET.LCU2042_P = Link.Driver()
            Assert.True(LCU_P.IsInit())
            Assert.Equal("20420117", LCU_P.GetSerial())
            Assert.Equal("LCU2042 V1.0", LCU_P.GetId())
            Assert.Equal(950000000L, LCU_P.GetRxFreqMin())
            Assert.Equal(2150000000L, LCU_P.GetTxFreqMax())
            Assert.Equal(40.0, LCU_P.GetRxGainMax())
            Assert.Equal(-23.0, LCU_P.GetTxGainMin(1))
            ' The unit itself holds the pushed state: a preset saved and recalled reads it back.
            Assert.True(LCU_P.SaveMemory(1))
            Assert.True(LCU_P.LoadMemory(1))
            Assert.Equal(1300000000L, LCU_P.GetRxFreq())
            Assert.Equal(12.5, LCU_P.GetRxGain())
            Assert.True(LCU_P.GetRxIF70())
            Assert.Equal(-3.5, LCU_P.GetTxGain(1))
            LCU_P.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SettersChangeUnitAndCacheOnlyOnAck()
        Using Link As New UnitLink()
            Dim LCU_P As LCU2042.NET.LCU2042_P = Link.Driver()
            Assert.True(LCU_P.SetRxFreq(1234567800L))
            Assert.True(LCU_P.SetTxFreq(1500000000L))
            Assert.True(LCU_P.SetRxSInv(True))
            Assert.True(LCU_P.SetTxIF70(True))
            Assert.True(LCU_P.SetTxGain(2.5, 0))
            ' Outside the driver's limits: False, nothing sent, cache kept.
            Assert.False(LCU_P.SetRxFreq(100L))
            Assert.Equal(1234567800L, LCU_P.GetRxFreq())
            ' Within the driver's limits but refused by the unit (NAK): False, cache kept.
            Assert.False(LCU_P.SetRxGain(45))
            Assert.Equal(28.0, LCU_P.GetRxGain())
            Assert.True(LCU_P.SetTxEnable(True))
            Assert.True(LCU_P.SetTxAttOut(False))
            Assert.True(LCU_P.SaveMemory(2))
            Assert.True(LCU_P.SetRxFreq(1100000000L))
            Assert.True(LCU_P.SetRxSInv(False))
            Assert.True(LCU_P.SetTxEnable(False))
            Assert.True(LCU_P.SetTxAttOut(True))
            Assert.True(LCU_P.LoadMemory(2))
            Assert.Equal(1234567800L, LCU_P.GetRxFreq())
            Assert.Equal(1500000000L, LCU_P.GetTxFreq())
            Assert.True(LCU_P.GetRxSInv())
            Assert.True(LCU_P.GetTxIF70())
            Assert.Equal(2.5, LCU_P.GetTxGain(0))
            Assert.Equal(28.0, LCU_P.GetRxGain())
            Assert.True(LCU_P.GetTxEnable())
            Assert.False(LCU_P.GetTxAttOut())
            Assert.False(LCU_P.LoadMemory(6))
            LCU_P.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OpenAndInitFailWithoutPortOrReply()
        Using Link As New UnitLink(2)
            Dim LCU_P As New LCU2042.NET.LCU2042_P(Link.Settings())
            Assert.False(LCU_P.Open(Link.Dir & "/NONE", 1, 9600, 1))
            Assert.True(LCU_P.Open(Link.PortName, 1, 9600, 1))
            Assert.False(LCU_P.Init(True))
            Assert.False(LCU_P.IsInit())
            LCU_P.Close()
        End Using
        ' The id reply's checksum is NAK's code, and the unit goes silent after its serial number:
        ' the reply is still an ACK, and the first frequency limit with no reply fails Init.
        Using Link As New UnitLink(Replies:=UnitLink.Frame("o0LCU2042 V1.0H") & UnitLink.Frame("1SSsOK") & UnitLink.Frame("1SLs20420117"))
            Dim LCU_P As New LCU2042.NET.LCU2042_P(Link.Settings())
            Assert.True(LCU_P.Open(Link.PortName, 1, 9600, 1))
            Assert.False(LCU_P.Init(True))
            Assert.Equal("LCU2042 V1.0H", LCU_P.GetId())
            Assert.Equal("20420117", LCU_P.GetSerial())
            LCU_P.Close()
        End Using
    End Sub
End Class

''' <summary>
''' Checks that a second Settings object with the same name reads back what the first saved, while
''' another name gets the defaults passed to Load.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub KeepsEachNamesValueAcrossObjectsAndGivesTheDefaultOtherwise()
        ' A GUID gives a name no earlier run has written, so the defaults checked below come from
        ' Load.
        Dim Name As String = "SETTINGS_" & Guid.NewGuid().ToString("N")
        Dim First As New RxControl.Settings(Name, "SOFTWARE\RxControl")
        First.Save("RxGain", 28.5)
        First.Save("TxEnable", True)

        Dim Again As New RxControl.Settings(Name, "SOFTWARE\RxControl")
        Dim Gain As Double = Again.Load("RxGain", 28, False)
        Dim TxEnable As Boolean = Again.Load("TxEnable", False, False)
        Assert.Equal(28.5, Gain)
        Assert.True(TxEnable)

        Dim Other As New RxControl.Settings(Name & "_B", "SOFTWARE\RxControl")
        Dim OtherGain As Double = Other.Load("RxGain", 28, False)
        Assert.Equal(28.0, OtherGain)
        Dim Port As String = Other.Load("Serial", "COM", False)
        Assert.Equal("COM", Port)
    End Sub
End Class

Imports System.Reflection
Imports LCU2042.NET

''' <summary>The status and configuration dialogs, and the start's error paths.</summary>
Public Class DialogTests
    <Fact>
    Public Sub StatusDialogFromTheSerialNumber()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start()
            Dim Shown As String = ""
            ' OnDialog acts on the dialog from a timer inside its modal loop, so the click returns
            ' only once Stat.Close has run and Shown already holds what the dialog showed.
            OnDialog(Of LCUState)(Sub() Click(Window.StsSer),
                                  Sub(Stat)
                                      Shown = String.Join(" ", Stat.Vltp5.Text, Stat.Vltm5.Text, Stat.Vltp15.Text, Stat.Vltm15.Text,
                                                          Stat.TCXVlt.Text, Stat.TCXLck.Text, Stat.RXSLck.Text, Stat.RXOLck.Text,
                                                          Stat.TXSLck.Text, Stat.TXOLck.Text)
                                      Stat.Close()
                                  End Sub)
            ' Traced from the stub's fixed readings: Sza +5.02 shows as 5.02V and Szc +15.10 as
            ' 15.10V, Cov 2.48 is the TCX voltage, and each lock reading of 0 shows LCK, followed
            ' by Syn or Osc where the label has one.
            Assert.Equal("5.02V -4.98V 15.10V -14.93V 2.48V LCK LCK Syn LCK Osc LCK Syn LCK Osc", Shown)
            ' A unit that does not reply shows no lock as held.
            Link.Pause(True)
            OnDialog(Of LCUState)(Sub() Click(Window.StsSer),
                                  Sub(Stat)
                                      Shown = Stat.TCXLck.Text & " " & Stat.TXOLck.Text
                                      Stat.Close()
                                  End Sub)
            ' Without a reply the lock word turns to ???, while the Osc that follows it in TXOLck
            ' stays.
            Assert.Equal("??? ??? Osc", Shown)
            ' Locked is private and is reached by reflection; a new LCUState with no link gives
            ' ERR for code 1 and ??? for code 2.
            Dim Locked As MethodInfo = GetType(LCUState).GetMethod("Locked", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Equal("ERR", Locked.Invoke(New LCUState(), {1}))
            Assert.Equal("???", Locked.Invoke(New LCUState(), {2}))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ConfigurationDialogTestsLinksAndCancelReturns()
        Using Link As New UnitLink()
            Dim Window As LCU2042.NET.LCU2042 = Link.Start(TxEnable:=True)
            Dim Seen As New List(Of String)
            Dim Whole As Boolean
            OnDialog(Of LCUConf)(Sub() Click(Window.StsCom),
                                 Sub(Conf)
                                     ' The first entry is the dialog's starting state: the link's
                                     ' port name, port 1, address 1, transmit on from
                                     ' TxEnable:=True, MouSel off and a test label of OK.
                                     Seen.Add(String.Join(" ", Conf.ComNam.Text, Conf.ComPrt.Value, Conf.ComAdr.Value, Conf.TxEn.Checked, Conf.MouSel.Checked, Conf.lTst.Text))
                                     Conf.ComPrt.Value = 2
                                     Conf.bTst.PerformClick()
                                     Seen.Add(Conf.lTst.Text)
                                     Conf.ComPrt.Value = 1
                                     ' Port back at 1 but address 2, which the stub does not
                                     ' answer, gives Err. Unit instead of Err. Comm.
                                     Conf.ComAdr.Value = 2
                                     Conf.bTst.PerformClick()
                                     Seen.Add(Conf.lTst.Text)
                                     Conf.ComAdr.Value = 1
                                     ' Back on address 1 the test passes again, so the label
                                     ' follows the current values and does not keep an earlier
                                     ' error.
                                     Conf.bTst.PerformClick()
                                     Seen.Add(Conf.lTst.Text)
                                     ' Measured before Cancel closes the dialog.
                                     Whole = Conf.ClientRectangle.Contains(Conf.Cancel.Bounds) AndAlso Conf.ClientRectangle.Contains(Conf.OK.Bounds)
                                     Conf.Cancel.PerformClick()
                                 End Sub)
            Assert.Equal({Link.PortName & " 1 1 True False OK", "Err. Comm", "Err. Unit", "OK"}, Seen)
            Assert.True(Whole, "Cancel and OK lie inside the dialog's client area")
            ' Back in the main window, on the link it had.
            Assert.Equal("LCU2042", Window.Text)
            ' The stub starts with RFi at 1; the window's click still reaching it and setting 0
            ' shows that the dialog's trial links did not replace the window's own.
            Click(Window.StsRIF)
            Assert.Equal("0", Link.Held("RFi"))
            Window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub StartErrorsShowTheDialogAndCancelEnds()
        ' The stub here answers address 2, which gives the nounit run a port that opens but no
        ' receiver reply, and so its Receiver error.
        Using Link As New UnitLink(2)
            ' The program's argument picks its settings key, as the bench test shows: noport gets
            ' a port path that does not exist, and nounit gets the live pty.
            Call New RxControl.Settings("LCU2042_NOPORT", "SOFTWARE\RxControl").Save("Serial", Link.Dir & "/NONE")
            Call New RxControl.Settings("LCU2042_NOUNIT", "SOFTWARE\RxControl").Save("Serial", Link.PortName)
            For Each Run As String() In {({"noport", "^Serial port error$"}), ({"nounit", "^Receiver error$"})}
                Dim Started As Process = Program(Run(0))
                Assert.True(WaitFor(Run(1)))
                ' Return dismisses the error box; the configuration dialog follows, and Escape
                ' there must end the program within 20 seconds.
                Keys("Return")
                Assert.True(WaitFor("^Configuration"))
                Keys("Escape")
                Assert.True(Started.WaitForExit(20000))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ConfigurationOkSavesEndsAndTheNextStartUsesIt()
        Using Link As New UnitLink()
            Dim Saved As New RxControl.Settings("LCU2042_CFG", "SOFTWARE\RxControl")
            Saved.Save("Serial", Link.PortName)
            Saved.Save("Port", 2)
            ' Where the dialog's controls stand on the screen when the start places it (window at 10, 10).
            Dim Probe As New LCUConf()
            Probe.X = 10
            Probe.Y = 10
            ' A local LCUConf placed as the start places its dialog, so its control positions
            ' convert to the screen points the other process's dialog will have.
            Probe.Show()
            Pump()
            ' Eight pixels in from the left edge lands on the check box itself, turning transmit
            ' on.
            Dim TxEn As Point = Probe.TxEn.PointToScreen(New Point(8, Probe.TxEn.Height \ 2))
            ' Near the bottom right of the port field lies its down arrow, taking the saved port 2
            ' to 1.
            Dim PortDown As Point = Probe.ComPrt.PointToScreen(New Point(Probe.ComPrt.Width - 6, Probe.ComPrt.Height - 5))
            Dim OK As Point = Probe.OK.PointToScreen(New Point(Probe.OK.Width \ 2, 3))
            ' Shown with no driver, Test has no link to try.
            Probe.bTst.PerformClick()
            Probe.Close()
            Dim Started As Process = Program("cfg")
            ' With the saved port 2 the start fails on the serial port, as port 2 failed Test in
            ' the configuration test.
            Assert.True(WaitFor("^Serial port error$"))
            Keys("Return")
            Assert.True(WaitFor("^Configuration"))
            For Each At As Point In {TxEn, PortDown, OK}
                Xdo("mousemove " & At.X & " " & At.Y & " click 1")
            Next
            Assert.True(Started.WaitForExit(20000))
            ' Port 1 comes from the down arrow, and True from the check box.
            Assert.Equal("1", Saved.Load("Port", 0, False).ToString())
            Assert.Equal("True", Saved.Load("TxEnable", False, False).ToString())
            Started = Program("cfg")
            Assert.True(WaitFor("^LCU2042_CFG$"))
            ' With transmit enabled the window is wide enough for the Tx digits and controls.
            Dim Geometry As String = Run("xdotool", "search --name ^LCU2042_CFG$ getwindowgeometry", True).StandardOutput.ReadToEnd()
            Started.Kill()
            ' xdotool prints a line Geometry: WIDTHxHEIGHT; the number before the x is the width.
            Dim Width As Integer = CInt(Geometry.Split({"Geometry: "}, StringSplitOptions.None)(1).Split("x"c)(0))
            Assert.InRange(Width, 500, 2000)
        End Using
    End Sub
End Class

''' <summary>
''' A Windows Forms window that operates an LCU2042 unit over a serial link through an LCU2042_P
''' object (LCU_P), which every handler here goes through. Main_Load reads the link and window
''' settings, opens and initializes the unit, builds the Rx and Tx digit controls and sizes the
''' trackbars from the unit's limits. Each user action calls one LCU_P setter, then refreshes the
''' affected display through StatusPanel, StatusTrack or StatusState, and StatusCaption reports
''' failures. Config either returns after a cancel or ends the application. Main_Closed stores the
''' window, link and unit state before closing LCU_P.
''' </summary>
Public Class LCU2042
    Private pAppNam As String = "LCU2042"
    Private pComNam As String = "COM"
    Private pComPrt As Integer = 1
    Private pComSpd As Integer = 9600
    Private pComAdr As Integer = 1
    Private pMouSel As Boolean = False
    Private pLck As Boolean = False
    Private pAtt As Boolean = False
    Private pTXE As Boolean = False
    ''' <summary>
    ''' Memory slot shown in the caption: -1 before the first caption update, 0 to 4 after a memory
    ''' button, and -2 once the caption has been reset to the plain name.
    ''' </summary>
    Private pMem As Integer = -1
    Private Settings As RxControl.Settings
    Private FrqRx As RxControl.Digits
    Private FrqTx As RxControl.Digits
    Private LCU_P As LCU2042_P
    Private Tooltip As New ToolTip
    Private Const F70STR As String = " 70Mhz"
    Private Const F14STR As String = "140Mhz"
    Private Const DIRSTR As String = "DIR"
    Private Const INVSTR As String = "INV"
    ''' <summary>
    ''' Handles both the whole-value and single-digit change events of the Rx digits, so each edit
    ''' is sent to the unit at once.
    ''' </summary>
    Private Sub FrqRxChanged(ByVal Freq As Long)
        Dim Ok As Boolean
        Ok = LCU_P.SetRxFreq(Freq)
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub FrqTxChanged(ByVal Freq As Long)
        Dim Ok As Boolean
        Ok = LCU_P.SetTxFreq(Freq)
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub StsCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsCom.Click
        Config(0)
        StatusCaption(False, False)
    End Sub
    Private Sub StsSer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsSer.Click
        Status()
    End Sub
    Private Sub StsRIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsRIF.Click
        Dim Ok As Boolean
        Ok = LCU_P.SetRxIF70(Not LCU_P.GetRxIF70())
        StatusPanel()
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub StsRIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsRIn.Click
        Dim Ok As Boolean
        Ok = LCU_P.SetRxSInv(Not LCU_P.GetRxSInv())
        StatusPanel()
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub StsTIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsTIF.Click
        Dim Ok As Boolean
        Ok = LCU_P.SetTxIF70(Not LCU_P.GetTxIF70())
        StatusPanel()
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub StsTIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsTIn.Click
        Dim Ok As Boolean
        Ok = LCU_P.SetTxSInv(Not LCU_P.GetTxSInv())
        StatusPanel()
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub StsAtt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StsAtt.CheckedChanged
        Dim Ok As Boolean
        Ok = LCU_P.SetTxAttOut(StsAtt.Checked)
        StatusPanel()
        StatusCaption(False, Not Ok)
    End Sub
    Private Sub TrkRx_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrkRx.Scroll
        ' Trackbars hold gain times ten, so position 25 sends 2.5; the setter's result is not
        ' checked, so the caption is only cleared here.
        LCU_P.SetRxGain(TrkRx.Value / 10)
        StatusTrack()
        StatusCaption(False, False)
    End Sub
    Private Sub TrkTxI_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrkTxI.Scroll
        LCU_P.SetTxGain(TrkTxI.Value / 10, 0)
        StatusTrack()
        StatusCaption(False, False)
    End Sub
    Private Sub TrkTxO_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrkTxO.Scroll
        LCU_P.SetTxGain(TrkTxO.Value / 10, 1)
        StatusTrack()
        StatusCaption(False, False)
    End Sub
    Private Sub MemProcess(ByVal num As Integer)
        Dim Ok As Boolean
        ' Shift-click only stores the current unit state in the slot and leaves the display alone.
        ' A plain click recalls the slot and redraws everything, because frequency, gains and IF
        ' options may all change.
        If Control.ModifierKeys = Keys.Shift Then
            Ok = LCU_P.SaveMemory(num)
        Else
            Ok = LCU_P.LoadMemory(num)
            StatusCaption(True, Not Ok)
            StatusState()
            StatusTrack()
            StatusPanel()
        End If
    End Sub
    Private Sub Mem0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mem0.Click
        pMem = 0
        MemProcess(pMem)
    End Sub
    Private Sub Mem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mem1.Click
        pMem = 1
        MemProcess(pMem)
    End Sub
    Private Sub Mem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mem2.Click
        pMem = 2
        MemProcess(pMem)
    End Sub
    Private Sub Mem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mem3.Click
        pMem = 3
        MemProcess(pMem)
    End Sub
    Private Sub Mem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mem4.Click
        pMem = 4
        MemProcess(pMem)
    End Sub
    Private Sub Status()
        Dim Stat As New LCUState
        ' The dialog gets the main window position so it can place itself relative to it.
        Stat.X = Me.Left
        Stat.Y = Me.Top
        Stat.LCU_P = LCU_P
        Stat.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' State is 0 when opened from the status strip, 1 after the port failed to open and 2 after
    ''' the unit gave no reply. With State 1 or 2 both outcomes end the application, so Main_Load
    ''' never continues past a failed Open or Init. OK always ends it so that the next start uses
    ''' the new link settings.
    ''' </summary>
    Private Sub Config(ByVal State As Integer)
        Dim Conf As New LCUConf
        Conf.X = Me.Left
        Conf.Y = Me.Top
        Conf.State = State
        Conf.TxEn.Checked = LCU_P.GetTxEnable()
        Conf.ComNam.Text = pComNam
        Conf.ComPrt.Value = pComPrt
        Conf.ComSpd = pComSpd
        Conf.ComAdr.Value = pComAdr
        Conf.MouSel.Checked = pMouSel
        Conf.LCU_P = LCU_P
        If Conf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            LCU_P.SetTxEnable(Conf.TxEn.Checked)
            Settings.Save("Serial", Conf.ComNam.Text)
            Settings.Save("Port", Conf.ComPrt.Value)
            Settings.Save("Addr", Conf.ComAdr.Value)
            Settings.Save("MouseSelect", Conf.MouSel.Checked)
            Settings.Save("TxEnable", Conf.TxEn.Checked)
            ' Application.Exit closes this form, and Main_Closed would save the old link over these.
            RemoveHandler MyBase.Closed, AddressOf Main_Closed
            Application.Exit()
            End
        Else
            ' Without a working link the window cannot run, so a cancel after a startup failure
            ' also quits.
            If State <> 0 Then
                Application.Exit()
                End
            End If
        End If
    End Sub
    ''' <summary>
    ''' An error caption returns at once and leaves pMem unchanged. Otherwise, with Mem True the
    ''' slot is shown, for example "LCU2042 - Memory  3" (Str pads positive numbers with a space).
    ''' With Mem False pMem becomes -2, and later calls that are not errors leave the text as it is.
    ''' </summary>
    Private Sub StatusCaption(ByVal Mem As Boolean, Optional ByVal Err As Boolean = False)
        If Err = True Then
            Me.Text = pAppNam & " - Communication Error !!!"
            Exit Sub
        End If
        If pMem <> -2 Then
            If Mem Then
                Me.Text = pAppNam & " - Memory " & Str(pMem)
            Else
                pMem = -2
                Me.Text = pAppNam
            End If
        End If
    End Sub
    Private Sub StatusState()
        pTXE = LCU_P.GetTxEnable()
        FrqRx.Value = LCU_P.GetRxFreq()
        FrqTx.Value = LCU_P.GetTxFreq()
        TrkRx.Value = LCU_P.GetRxGain() * 10
        StsAtt.Checked = LCU_P.GetTxAttOut()
        ' The Tx output range is set again before its value, since a TrackBar throws when Value
        ' falls outside Minimum to Maximum.
        TrkTxO.Minimum = LCU_P.GetTxGainMin(1) * 10
        TrkTxO.Maximum = LCU_P.GetTxGainMax(1) * 10
        TrkTxI.Value = LCU_P.GetTxGain(0) * 10
        TrkTxO.Value = LCU_P.GetTxGain(1) * 10
        ' The base width ends past the memory buttons, right of the Rx digits; with transmit
        ' enabled it ends past the ATN box, the last of the Tx controls.
        Me.Width = Mem0.Right + 18
        If pTXE Then
            Me.Width = StsAtt.Right + 18
            StatusStrip.Refresh()
        End If
        ' With transmit disabled the Tx controls stay on the form but cannot be changed.
        TrkTxI.Enabled = pTXE
        TrkTxO.Enabled = pTXE
        StsAtt.Enabled = pTXE
        FrqTx.Enabled = pTXE
    End Sub
    Private Sub StatusTrack()
        ' Tooltips show the real gain, the trackbar position divided by ten, for example 25 shows
        ' 2.5.
        Tooltip.SetToolTip(TrkRx, "Rx gain level: " & (TrkRx.Value / 10))
        Tooltip.SetToolTip(TrkTxO, "Tx output gain level: " & (TrkTxO.Value / 10))
        Tooltip.SetToolTip(TrkTxI, "Tx input gain level: " & (TrkTxI.Value / 10))
    End Sub
    Private Sub StatusPanel()
        StsSer.Text = "NS: " & LCU_P.GetSerial()
        StsRIF.Text = "Rx IF: "
        If LCU_P.GetRxIF70() = True Then StsRIF.Text = StsRIF.Text & F70STR Else StsRIF.Text = StsRIF.Text & F14STR
        If LCU_P.GetRxSInv() = True Then StsRIn.Text = INVSTR Else StsRIn.Text = DIRSTR
        StsTIF.Text = "Tx IF: "
        ' Tx IF and inversion items are hidden when transmit is off, but their texts are still
        ' kept up to date.
        StsTIF.Visible = LCU_P.GetTxEnable()
        If LCU_P.GetTxIF70() = True Then StsTIF.Text = StsTIF.Text & F70STR Else StsTIF.Text = StsTIF.Text & F14STR
        StsTIn.Visible = LCU_P.GetTxEnable()
        If LCU_P.GetTxSInv() = True Then StsTIn.Text = INVSTR Else StsTIn.Text = DIRSTR
        Dim AttTip As String = "Tx output attenuator: "
        ' The attenuator state is shown only in the tooltip of its check box.
        If LCU_P.GetTxAttOut() = True Then Tooltip.SetToolTip(StsAtt, AttTip & "15dB") Else Tooltip.SetToolTip(StsAtt, AttTip & "OFF")
    End Sub
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Args(0) is the program path, so Length 2 means exactly one argument. Its first ten
        ' characters, upper-cased, give a separate settings profile, for example "a1" gives
        ' "LCU2042_A1".
        Dim Args As String() = Environment.GetCommandLineArgs()
        If Args.Length = 2 Then
            pAppNam = pAppNam & "_" & UCase(Mid(Args(1), 1, 10))
        End If
        Settings = New RxControl.Settings(pAppNam, "SOFTWARE\RxControl")
        ' Top is read from key "X" and Left from "Y", the same pairing Main_Closed writes, so the
        ' position comes back unchanged.
        Me.Top = Settings.Load("X", 10, False)
        Me.Left = Settings.Load("Y", 10, False)
        pComNam = Settings.Load("Serial", "COM", False)
        pComPrt = Settings.Load("Port", 1, False)
        pComAdr = Settings.Load("Addr", 1, False)
        pComSpd = Settings.Load("Speed", 9600, False)
        pMouSel = Settings.Load("MouseSelect", False, False)
        StsCom.Text = pComNam & pComPrt.ToString
        ' LCU_P gets the settings store as well, so it can use stored values of its own.
        LCU_P = New LCU2042_P(Settings)
        If LCU_P.Open(pComNam, pComPrt, pComSpd, CByte(pComAdr)) = False Then
            MessageBox.Show("Serial " & pComNam & pComPrt.ToString() & " cannot be opened", "Serial port error", MessageBoxButtons.OK)
            Config(1)
        End If
        ' Reached only after Open succeeded, because Config(1) ends the application.
        If LCU_P.Init(True) = False Then
            MessageBox.Show("Equipment has not replied on serial " & pComNam & pComPrt.ToString & " at " & pComSpd.ToString & "bds speed", "Receiver error", MessageBoxButtons.OK)
            Config(2)
        End If
        FrqRx = New RxControl.Digits(Me, 20, 24, 4, 4, Color.Black, Color.Green, False, 11, True, False, pMouSel)
        AddHandler FrqRx.ValueChanged, AddressOf FrqRxChanged
        AddHandler FrqRx.DigitChanged, AddressOf FrqRxChanged
        ' The Tx digits are placed 6 pixels to the right of the memory buttons.
        FrqTx = New RxControl.Digits(Me, 40, 24, 4, Mem0.Right + 6, Color.Black, Color.Red, False, 11, True, False, pMouSel)
        AddHandler FrqTx.ValueChanged, AddressOf FrqTxChanged
        AddHandler FrqTx.DigitChanged, AddressOf FrqTxChanged
        ' Digit limits come from the unit, so edits cannot go past its frequency range.
        FrqRx.MaxValue = LCU_P.GetRxFreqMax()
        FrqRx.MinValue = LCU_P.GetRxFreqMin()
        FrqRx.EndDigit = 2
        FrqTx.MaxValue = LCU_P.GetTxFreqMax()
        FrqTx.MinValue = LCU_P.GetTxFreqMin()
        FrqTx.EndDigit = 2
        FrqRx.SetFocus(5, True)
        ' Limits are scaled by ten like the positions. SmallChange 1 steps by 0.1 and LargeChange
        ' 10 by 1.0.
        TrkRx.Minimum = LCU_P.GetRxGainMin() * 10
        TrkRx.Maximum = LCU_P.GetRxGainMax() * 10
        TrkRx.SmallChange = 1
        TrkRx.LargeChange = 10
        TrkTxI.Minimum = LCU_P.GetTxGainMin(0) * 10
        TrkTxI.Maximum = LCU_P.GetTxGainMax(0) * 10
        TrkTxI.SmallChange = 1
        TrkTxI.LargeChange = 10
        TrkTxO.Minimum = LCU_P.GetTxGainMin(1) * 10
        TrkTxO.Maximum = LCU_P.GetTxGainMax(1) * 10
        TrkTxO.SmallChange = 1
        TrkTxO.LargeChange = 10
        StsAtt.Checked = LCU_P.GetTxAttOut()

        ' Delays are in milliseconds. ShowAlways lets tips appear even when the window is not
        ' active.
        Tooltip.AutoPopDelay = 1000
        Tooltip.InitialDelay = 500
        Tooltip.ReshowDelay = 500
        Tooltip.ShowAlways = True
        Dim MemTip As String = "Memory "
        Dim SaveTip As String = " - Click with SHIFT to save"
        Tooltip.SetToolTip(Mem0, MemTip & "0" & SaveTip & "(Boot setup)")
        Tooltip.SetToolTip(Mem1, MemTip & "1" & SaveTip)
        Tooltip.SetToolTip(Mem2, MemTip & "2" & SaveTip)
        Tooltip.SetToolTip(Mem3, MemTip & "3" & SaveTip)
        Tooltip.SetToolTip(Mem4, MemTip & "4" & SaveTip)

        ' Runs once the trackbar limits are in place, so StatusState can put the unit's values
        ' into range. The first StatusCaption call sets pMem to -2.
        StatusCaption(False, False)
        StatusState()
        StatusTrack()
        StatusPanel()
        ' Lets the form receive key presses before the focused control.
        Me.KeyPreview = True
    End Sub
    Private Sub Main_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Link fields are saved from the stored values, not from the dialog. This is why Config
        ' removes this handler before quitting.
        Settings.Save("X", Me.Top)
        Settings.Save("Y", Me.Left)
        Settings.Save("Serial", pComNam)
        Settings.Save("Port", pComPrt)
        Settings.Save("Speed", pComSpd)
        Settings.Save("Addr", pComAdr)
        Settings.Save("MouseSelect", pMouSel)
        Settings.Save("RxFrq", LCU_P.GetRxFreq())
        Settings.Save("RxIF70", LCU_P.GetRxIF70())
        Settings.Save("RxSInv", LCU_P.GetRxSInv())
        Settings.Save("RxGain", LCU_P.GetRxGain())
        Settings.Save("TxFrq", LCU_P.GetTxFreq())
        Settings.Save("TxIF70", LCU_P.GetTxIF70())
        Settings.Save("TxSInv", LCU_P.GetTxSInv())
        Settings.Save("TxGainI", LCU_P.GetTxGain(0))
        Settings.Save("TxGainO", LCU_P.GetTxGain(1))
        Settings.Save("TxEnable", LCU_P.GetTxEnable())
        Settings.Save("TxAttn", LCU_P.GetTxAttOut())
        ' The link is closed only after every getter above has been read.
        LCU_P.Close()
    End Sub
End Class

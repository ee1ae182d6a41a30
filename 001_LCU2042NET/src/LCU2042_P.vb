' Drives a serially connected unit through short framed ASCII commands and keeps a cached copy of
' its settings and limits. The constructor sets the line format and loads saved settings, and Open
' then binds the port and the unit address. Init reads identity and limits, then writes the cached
' settings back to the unit. Each exchange runs through MsgSet and MsgGet into CmdProcess, which
' sets the shared pAck flag that every caller checks. The public getters mostly return the cache,
' the setters update it only on an ACK, and the temperature, voltage and lock readings query the
' unit live.
Imports System.IO.Ports
Imports System.Text
Imports System.Globalization
Imports RxControl.Settings

Public Class LCU2042_P

    'byte
    Const STX As Char = Chr(&H2)
    Const ETX As Char = Chr(&H3)
    Const EOL As Char = Chr(&HA)
    Const ACK As Char = Chr(&H6)
    Const NCK As Char = Chr(&H15)

    ''' <summary>
    ''' Used in milliseconds for both serial timeouts, and also as the time slice that MsgGet
    ''' divides its delay by to count read attempts.
    ''' </summary>
    Const READTO As Int32 = 100

    ' class
    Private pSerCom As New SerialPort
    ''' <summary>
    ''' Cache of unit state that the public getters read from. The setters change it only after the
    ''' unit acknowledges.
    ''' </summary>
    Private pState As New Status
    Private pInit As Boolean = False
    ''' <summary>
    ''' Result of the last CmdProcess call. Every Get and Set helper reports success through this
    ''' flag and not through its return value.
    ''' </summary>
    Private pAck As Boolean = False

    ''' <summary>
    ''' Number format for parsing and printing doubles, so replies like "23.5" parse the same
    ''' whatever the machine's culture.
    ''' </summary>
    Private pSep As CultureInfo


    ' constructor
    Public Sub New(Settings As RxControl.Settings)

        pSep = Globalization.CultureInfo.InvariantCulture.Clone
        pSep.NumberFormat.NumberDecimalSeparator = "."

        ' 7 data bits with even parity carry only 7-bit characters, so commands, data and
        ' checksums must stay within ASCII.
        pSerCom.Encoding = Encoding.GetEncoding(1252)
        pSerCom.DataBits = 7
        pSerCom.Parity = Parity.Even
        pSerCom.StopBits = StopBits.One
        pSerCom.Handshake = Handshake.None
        pSerCom.RtsEnable = True
        pSerCom.DtrEnable = True
        pSerCom.ReadTimeout = READTO
        pSerCom.WriteTimeout = READTO

        ' Saved values, or the given defaults, seed the cache; Init later pushes them to the unit.
        pState.RX_FCur = Settings.Load("RxFrq", 1200000000, False)
        pState.RX_IF70 = Settings.Load("RxIF70", False, False)
        pState.RX_SInv = Settings.Load("RxSInv", False, False)
        pState.RX_GCur = Settings.Load("RxGain", 28, False)

        ' Three slots are allocated; index 0 goes with the TGi commands, index 1 with TGg, and
        ' index 2 is never written.
        pState.TX_GCur = New Double(2) {}
        pState.TX_FCur = Settings.Load("TxFrq", 1450000000, False)
        pState.TX_IF70 = Settings.Load("TxIF70", False, False)
        pState.TX_SInv = Settings.Load("TxSInv", False, False)
        pState.TX_GCur(0) = Settings.Load("TxGainI", 0, False)
        pState.TX_GCur(1) = Settings.Load("TxGainO", -8, False)
        pState.TX_EnaO = Settings.Load("TxEnable", False, False)
        pState.TX_AttO = Settings.Load("TxAttn", True, False)

    End Sub

    ' structure
    Private Structure Status

        ''' <summary>
        ''' Character code of the unit address as it is sent in each frame, not the numeric address.
        ''' </summary>
        Public ADR As Byte
        Public VER As String
        Public SER As String
        Public TST As String

        Public RX_SInv As Boolean
        Public RX_IF70 As Boolean
        Public RX_FCur As Int64
        Public RX_FMin As Int64
        Public RX_FMax As Int64
        Public RX_GCur As Double
        Public RX_GMin As Double
        Public RX_GMax As Double


        Public TX_SInv As Boolean
        Public TX_IF70 As Boolean
        Public TX_FCur As Int64
        Public TX_FMin As Int64
        Public TX_FMax As Int64
        ''' <summary>
        ''' Each array is indexed like TX_GCur. TX_GMin and TX_GMax stay Nothing until Init
        ''' allocates them.
        ''' </summary>
        Public TX_GCur As Double()
        Public TX_GMin As Double()
        Public TX_GMax As Double()
        Public TX_EnaO As Boolean
        Public TX_AttO As Boolean

    End Structure

    ' OPEN / CLOSE
    Public Function IsOpen() As Boolean
        IsOpen = pSerCom.IsOpen
    End Function

    ''' <summary>
    ''' The port name is Name followed by the number, for example "COM" and 3 give "COM3". Any open
    ''' port is closed first. Open failures return False, but the address conversion runs outside
    ''' the Try.
    ''' </summary>
    Public Function Open(Name As String, Port As Integer, Speed As Integer, Adr As Byte) As Boolean
        Close()
        pSerCom.PortName = Name & Port.ToString
        pSerCom.BaudRate = Speed
        ' Turns a numeric address into its digit character, for example 1 becomes 49 ("1"). Adr
        ' above 207 makes CByte throw an OverflowException.
        pState.ADR = CByte(Adr + 48)
        Try
            pSerCom.Open()
        Catch
            Return False
        End Try
        Return True
    End Function

    Public Sub Close()
        If Not pSerCom.IsOpen Then
            Exit Sub
        End If
        ' Stale input is drained before the port closes.
        Purge()
        pSerCom.Close()
    End Sub

    ' COMMUNICATION
    Public Function IsInit() As Boolean
        Return pInit
    End Function

    ''' <summary>
    ''' Every step must be acknowledged, and the first failure returns False with pInit unchanged.
    ''' The Test argument is not used.
    ''' </summary>
    Public Function Init(Test As Boolean) As Boolean

        ' Discards leftover input so the first reply read is the answer to the identity query.
        Purge()

        pState.VER = _GetId()
        If Not pAck Then
            Return False
        End If

        pState.TST = _GetTest()
        If Not pAck Then
            Return False
        End If
        pState.SER = _GetSerial()
        If Not pAck Then
            Return False
        End If

        ' The limits must be read before the setters below, because SetRxFreq and SetTxFreq reject
        ' any value outside RX_FMin..RX_FMax and TX_FMin..TX_FMax, which are still 0 until read.
        pState.RX_FMin = _GetRxFreqMin()
        If Not pAck Then
            Return False
        End If
        pState.RX_FMax = _GetRxFreqMax()
        If Not pAck Then
            Return False
        End If
        pState.RX_GMin = _GetRxGainMin()
        If Not pAck Then
            Return False
        End If
        pState.RX_GMax = _GetRxGainMax()
        If Not pAck Then
            Return False
        End If

        pState.TX_FMin = _GetTxFreqMin()
        If Not pAck Then
            Return False
        End If
        pState.TX_FMax = _GetTxFreqMax()
        If Not pAck Then
            Return False
        End If

        ' Allocated here because _GetTxGainMin and _GetTxGainMax write into these arrays. Calling
        ' the public Num = 1 min or max getters before Init would hit Nothing.
        pState.TX_GMax = New Double(2) {}
        pState.TX_GMin = New Double(2) {}

        pState.TX_GMin(0) = _GetTxGainMin(0)
        If Not pAck Then
            Return False
        End If
        pState.TX_GMax(0) = _GetTxGainMax(0)
        If Not pAck Then
            Return False
        End If
        pState.TX_GMin(1) = _GetTxGainMin(1)
        If Not pAck Then
            Return False
        End If
        pState.TX_GMax(1) = _GetTxGainMax(1)
        If Not pAck Then
            Return False
        End If

        ' force parameters to LCU filter 

        If Not SetRxSInv(pState.RX_SInv) Then
            Return False
        End If
        If Not SetRxIF70(pState.RX_IF70) Then
            Return False
        End If
        ' Checked against the limits read above, so a saved frequency outside the unit's range
        ' makes Init fail.
        If Not SetRxFreq(pState.RX_FCur) Then
            Return False
        End If
        If Not SetRxGain(pState.RX_GCur) Then
            Return False
        End If
        If Not SetTxEnable(pState.TX_EnaO) Then
            Return False
        End If
        If Not SetTxSInv(pState.TX_SInv) Then
            Return False
        End If
        If Not SetTxIF70(pState.TX_IF70) Then
            Return False
        End If
        If Not SetTxFreq(pState.TX_FCur) Then
            Return False
        End If
        If Not SetTxGain(pState.TX_GCur(0), 0) Then
            Return False
        End If
        If Not SetTxGain(pState.TX_GCur(1), 1) Then
            Return False
        End If
        If Not SetTxAttOut(pState.TX_AttO) Then
            Return False
        End If

        ' end
        Init = True
        ' Reached only when every query and every write was acknowledged.
        pInit = Init
    End Function

    ''' <summary>
    ''' Reads LF-terminated lines until one comes back empty. More often the loop ends when ReadTo
    ''' times out after READTO, and then the catch returns "". Callers ignore the returned text.
    ''' </summary>
    Private Function Purge() As String
        Dim tmp As String
        Dim Ris As String = ""
        Do
            Try
                ' ReadTo strips the LF, so two LFs in a row give an empty tmp and end the loop.
                tmp = pSerCom.ReadTo(EOL)
                Ris = Ris & tmp
            Catch
                Return ""
            End Try
        Loop Until tmp = ""
        Purge = Ris
    End Function

    ''' <summary>
    ''' Frames the message as STX, address character, command, data, ETX and one checksum character.
    ''' It returns False only when the port is closed, and a write timeout propagates as an
    ''' exception.
    ''' </summary>
    Private Function MsgSet(Adr As Byte, Cmd As String, Dat As String) As Boolean

        Dim Msg As String = ""
        Dim Sadr As String = Chr(Adr)
        Dim Cks As Byte = 0
        Dim cnt As Integer

        If Not pSerCom.IsOpen Then
            Return False
        End If

        ' command
        Msg = Msg & STX
        Msg = Msg & Sadr
        Msg = Msg & Cmd
        Msg = Msg & Dat
        Msg = Msg & ETX

        ' cksum
        For cnt = 1 To Len(Msg)
            ' XOR of every character from STX through ETX. For address "1", command "Stt" and data
            ' "?", the sequence 02,31,53,74,74,3F,03 XORs to 0x5C.
            Cks = Asc(Mid(Msg, cnt, 1)) Xor Cks
        Next cnt
        Msg = Msg & Chr(Cks)

        'send
        pSerCom.Write(Msg)

        'return
        Return True

    End Function

    ''' <summary>
    ''' Collects one reply up to ETX plus the single checksum character that follows it. The
    ''' checksum is read but not verified, and "" means no complete reply before the attempts ran
    ''' out.
    ''' </summary>
    Private Function MsgGet(Delay As Integer) As String

        Dim Ris As String = ""
        ' Each attempt can wait up to READTO, so Delay 500 gives 6 attempts (about 600 ms) and
        ' Delay 1000 gives 11.
        Dim Tries As Integer = Int(Delay / READTO) + 1

        If Not pSerCom.IsOpen Then
            Return Ris
        End If

        Do
            Try
                ' ReadTo consumes the ETX but leaves it out of the result, so it is added back to
                ' keep the frame's layout for CmdProcess.
                Ris = Ris & pSerCom.ReadTo(ETX)
                Ris = Ris & ETX
                Ris = Ris & Chr(pSerCom.ReadChar)
            Catch
                Tries = Tries - 1
                If Tries = 0 Then
                    Return ""
                Else
                    Continue Do
                End If
            End Try
            Exit Do
        Loop

        Return Ris

    End Function

    ''' <summary>
    ''' Sends a command and returns the raw reply frame. If the port is closed, MsgGet also returns
    ''' "".
    ''' </summary>
    Private Function CmdSet(Adr As Byte, Cmd As String, Dat As String, Delay As Integer) As String
        MsgSet(Adr, Cmd, Dat)
        CmdSet = MsgGet(Delay)
    End Function

    ''' <summary>
    ''' Pulls the data field out of a reply frame and sets pAck. Reply stays "" and pAck False when
    ''' the frame has neither code.
    ''' </summary>
    Private Function CmdProcess(Adr As Byte, Cmd As String, Dat As String, Delay As Integer) As String

        Dim Reply As String = ""
        Dim Pos As Integer
        ' The data starts Len(Cmd)+3 characters (1-based) past the ACK/NAK position. For
        ' ACK,"1","Stt","23.5",ETX,checksum (11 characters), ACK is at index 0, so Gap is 6 and
        ' Mid(Frame, 6, 11-6-1) gives "23.5".
        Dim Gap As Integer = Len(Cmd) + 3

        Dim Frame As String = CmdSet(Adr, Cmd, Dat, Delay)

        ' Cleared first so that an empty frame or one with neither code reads as a failure.
        pAck = False

        ' A non-empty frame always ends in ETX plus one character, which keeps the Len(Frame) - 2
        ' search count below from going negative.
        If Frame = "" Then
            CmdProcess = ""
            Exit Function
        End If

        ' ACK or NAK is looked for before ETX only, as the checksum after it may have either code.
        Pos = Frame.IndexOf(NCK, 0, Len(Frame) - 2)
        If Pos >= 0 Then
            Gap = Gap + Pos
            pAck = False
            Reply = Mid(Frame, Gap, Len(Frame) - Gap - 1)
        End If

        'pos
        Pos = Frame.IndexOf(ACK, 0, Len(Frame) - 2)
        ' Checked after NAK, so a frame holding both codes ends with pAck True.
        If Pos >= 0 Then
            Gap = Gap + Pos
            pAck = True
            Reply = Mid(Frame, Gap, Len(Frame) - Gap - 1)
        End If

        CmdProcess = Reply

    End Function

    Private Function GetString(Cmd As String, Dat As String) As String
        GetString = CmdProcess(pState.ADR, Cmd, Dat, 500)
    End Function

    ''' <summary>
    ''' CType throws InvalidCastException if the reply text is not a whole number.
    ''' </summary>
    Private Function GetLong(Cmd As String, Dat As String) As Long
        Dim tmp As String = CmdProcess(pState.ADR, Cmd, Dat, 500)
        ' No reply has left pAck False; as in GetDouble, it gives 0.
        If tmp = "" Then Return Nothing
        GetLong = CType(tmp, Int64)
    End Function

    Private Function GetDouble(Cmd As String, Dat As String) As Double

        Dim tmp As String

        tmp = CmdProcess(pState.ADR, Cmd, Dat, 500)

        If tmp = "" Then
            pAck = False
            Return Nothing
        ElseIf tmp.IndexOf("#") > -1 Then
            pAck = False
            Return Nothing
        Else
            GetDouble = Convert.ToDouble(tmp, pSep)
        End If

    End Function

    Private Function GetLock(Cmd As String) As Double
        ' 0 means locked, so no reply or a "#" reading gives -1 instead.
        GetLock = GetDouble(Cmd, "?")
        If Not pAck Then GetLock = -1
    End Function

    ''' <summary>
    ''' Inverted mapping: only the reply "1" gives False, and anything else gives True, including ""
    ''' from a missed reply. pAck is not checked here.
    ''' </summary>
    Private Function GetBoolean(Cmd As String, Dat As String) As Boolean
        Dim rc As String = CmdProcess(pState.ADR, Cmd, Dat, 500)
        If rc = "1" Then
            GetBoolean = False
        Else
            GetBoolean = True
        End If
    End Function

    Private Function _GetId() As String
        ' Sent to fixed address 111 with a 1000 ms wait, not to pState.ADR like the other
        ' commands.
        pState.VER = CmdProcess(111, "0", "?", 1000)
        Return pState.VER
    End Function

    ''' <summary>
    ''' This getter, and the other public getters without a leading underscore, returns the value
    ''' cached at Init or by the last successful setter, without talking to the unit.
    ''' </summary>
    Public Function GetId() As String
        Return pState.VER
    End Function

    Private Function _GetTest() As String
        pState.TST = GetString("SSs", "?")
        Return pState.TST
    End Function

    Public Function GetTest() As String
        Return pState.TST
    End Function

    Private Function _GetSerial() As String
        pState.SER = GetString("SLs", "?")
        Return pState.SER
    End Function

    Public Function GetSerial() As String
        Return pState.SER
    End Function

    ''' <summary>
    ''' SetRxSInv sends 2 for inverted and 1 for normal, so through GetBoolean "2" reads back as
    ''' True and "1" as False.
    ''' </summary>
    Private Function _GetRxSInv() As Boolean
        pState.RX_SInv = GetBoolean("RMi", "?")
        Return pState.RX_SInv
    End Function

    Public Function GetRxSInv() As Boolean
        Return pState.RX_SInv
    End Function

    ''' <summary>
    ''' SetRxIF70 sends the negated flag, so the reply "0" gives True here, matching IF70 = True.
    ''' </summary>
    Private Function _GetRxIF70() As Boolean
        pState.RX_IF70 = GetBoolean("RFi", "?")
        Return pState.RX_IF70
    End Function

    Public Function GetRxIF70() As Boolean
        Return pState.RX_IF70
    End Function

    Private Function _GetRxFreq() As Int64
        pState.RX_FCur = GetLong("RFf", "?")
        Return pState.RX_FCur
    End Function

    Public Function GetRxFreq() As Int64
        Return pState.RX_FCur
    End Function

    Private Function _GetRxFreqMin() As Int64
        pState.RX_FMin = GetLong("RFf", ">")
        Return pState.RX_FMin
    End Function


    Public Function GetRxFreqMin() As Int64
        Return pState.RX_FMin
    End Function

    Private Function _GetRxFreqMax() As Int64
        pState.RX_FMax = GetLong("RFf", "<")
        Return pState.RX_FMax
    End Function

    Public Function GetRxFreqMax() As Int64
        Return pState.RX_FMax
    End Function

    Private Function _GetRxGain() As Double
        pState.RX_GCur = GetDouble("RGg", "?")
        Return pState.RX_GCur
    End Function

    Public Function GetRxGain() As Double
        Return pState.RX_GCur
    End Function

    Private Function _GetRxGainMin() As Double
        pState.RX_GMin = GetDouble("RGg", ">")
        Return pState.RX_GMin
    End Function

    Public Function GetRxGainMin() As Double
        Return pState.RX_GMin
    End Function

    Private Function _GetRxGainMax() As Double
        pState.RX_GMax = GetDouble("RGg", "<")
        Return pState.RX_GMax
    End Function

    Public Function GetRxGainMax() As Double
        Return pState.RX_GMax
    End Function

    Private Function _GetTxSInv() As Boolean
        pState.TX_SInv = GetBoolean("TMi", "?")
        Return pState.TX_SInv
    End Function

    Public Function GetTxSInv() As Boolean
        Return pState.TX_SInv
    End Function

    Private Function _GetTxIF70() As Boolean
        pState.TX_IF70 = GetBoolean("TFi", "?")
        Return pState.TX_IF70
    End Function

    Public Function GetTxIF70() As Boolean
        Return pState.TX_IF70
    End Function


    Private Function _GetTxFreq() As Int64
        pState.TX_FCur = GetLong("TFf", "?")
        Return pState.TX_FCur
    End Function

    Public Function GetTxFreq() As Int64
        Return pState.TX_FCur
    End Function

    Private Function _GetTxFreqMin() As Int64
        pState.TX_FMin = GetLong("TFf", ">")
        Return pState.TX_FMin
    End Function

    Public Function GetTxFreqMin() As Int64
        Return pState.TX_FMin
    End Function

    Private Function _GetTxFreqMax() As Int64
        pState.TX_FMax = GetLong("TFf", "<")
        Return pState.TX_FMax
    End Function

    Public Function GetTxFreqMax() As Int64
        Return pState.TX_FMax
    End Function


    Private Function _GetTxGain(Num As Byte) As Double
        If Num = 0 Then
            pState.TX_GCur(Num) = GetDouble("TGi", "?")
        Else
            pState.TX_GCur(Num) = GetDouble("TGg", "?")
        End If
        Return pState.TX_GCur(Num)
    End Function

    ''' <summary>
    ''' Only Num = 1 is queried live (and recached). Num = 0 and 2 return the cache, and Num above 2
    ''' is out of the array's range.
    ''' </summary>
    Public Function GetTxGain(Num As Byte) As Double
        If (Num = 1) Then
            GetTxGain = _GetTxGain(Num)
        Else
            GetTxGain = pState.TX_GCur(Num)
        End If
    End Function

    Private Function _GetTxGainMin(Num As Byte) As Double
        Dim GMin As Double
        If Num = 0 Then
            pState.TX_GMin(Num) = GetDouble("TGi", ">")
        Else
            GMin = GetDouble("TGg", ">")
            ' Exact comparisons on the parsed value: a reported -81 is stored as -23 and -66 as
            ' -8, and other values are kept as read.
            If GMin = -81 Then
                GMin = -23
            End If
            If GMin = -66 Then
                GMin = -8
            End If
            pState.TX_GMin(Num) = GMin
        End If
        Return pState.TX_GMin(Num)
    End Function

    ''' <summary>
    ''' Num = 1 queries the unit and so needs the arrays that Init allocates; other indexes read the
    ''' cache.
    ''' </summary>
    Public Function GetTxGainMin(Num As Byte) As Double
        If (Num = 1) Then
            GetTxGainMin = _GetTxGainMin(Num)
        Else
            GetTxGainMin = pState.TX_GMin(Num)
        End If
    End Function

    Private Function _GetTxGainMax(Num As Byte) As Double
        If Num = 0 Then
            pState.TX_GMax(Num) = GetDouble("TGi", "<")
        Else
            pState.TX_GMax(Num) = GetDouble("TGg", "<")
        End If
        Return pState.TX_GMax(Num)
    End Function

    Public Function GetTxGainMax(Num As Byte) As Double
        If (Num = 1) Then
            GetTxGainMax = _GetTxGainMax(Num)
        Else
            GetTxGainMax = pState.TX_GMax(Num)
        End If
    End Function

    ''' <summary>
    ''' SetBoolean sends "1" for True, which GetBoolean reads as False, hence the Not.
    ''' </summary>
    Private Function _GetTxAttOut() As Boolean
        pState.TX_AttO = Not GetBoolean("TGa", "?")
        Return pState.TX_AttO
    End Function

    Public Function GetTxAttOut() As Boolean
        Return pState.TX_AttO
    End Function

    ''' <summary>
    ''' SetTxEnable sends "1" for True, which GetBoolean turns into False, so the Not restores True.
    ''' </summary>
    Private Function _GetTxEnable() As Boolean
        pState.TX_EnaO = Not GetBoolean("TTt", "?")
        Return pState.TX_EnaO
    End Function

    Public Function GetTxEnable() As Boolean
        Return pState.TX_EnaO
    End Function

    ''' <summary>
    ''' Live readings, never cached. They return 0 on no reply or a "#" reading, but the lock
    ''' readings, where 0 means locked, return -1 then.
    ''' </summary>
    Public Function GetUnitTemp() As Double
        Return GetDouble("Stt", "?")
    End Function

    Public Function GetTcxoTemp() As Double
        Return GetDouble("Cst", "?")
    End Function

    Public Function GetTcxoVolt() As Double
        Return GetDouble("Cov", "?")
    End Function

    Public Function GetTcxoLock() As Double
        Return GetLock("Csl")
    End Function

    Public Function GetPLLLock() As Double
        Return GetLock("Czs")
    End Function

    Public Function GetRxOscLock() As Double
        Return GetLock("Rsi")
    End Function

    Public Function GetTxOscLock() As Double
        Return GetLock("Tsi")
    End Function

    Public Function GetRxSynLock() As Double
        Return GetLock("Rsp")
    End Function

    Public Function GetTxSynLock() As Double
        Return GetLock("Tsp")
    End Function

    Public Function GetVoltp5() As Double
        Return GetDouble("Sza", "?")
    End Function

    Public Function GetVoltm5() As Double
        Return GetDouble("Szb", "?")
    End Function

    Public Function GetVoltp15() As Double
        Return GetDouble("Szc", "?")
    End Function

    Public Function GetVoltm15() As Double
        Return GetDouble("Szd", "?")
    End Function


    ''' <summary>
    ''' Refreshes the cache after a preset recall. Each reader stores whatever it parsed, so a
    ''' missed reply leaves True (False for TTt and TGa) or 0 in the cache.
    ''' </summary>
    Private Function GetAll() As Boolean

        _GetRxSInv()
        _GetRxIF70()
        _GetRxFreq()
        _GetRxGain()
        _GetTxSInv()
        _GetTxIF70()
        _GetTxFreq()
        _GetTxGain(0)
        _GetTxGain(1)
        _GetTxEnable()
        _GetTxAttOut()
        _GetTxEnable()

    End Function

    ''' <summary>
    ''' Returns pAck. The reply text is dropped.
    ''' </summary>
    Public Function SetString(Cmd As String, Dat As String) As Boolean
        CmdProcess(pState.ADR, Cmd, Dat, 500)
        Return pAck
    End Function

    Public Function SetLong(Cmd As String, Dat As Int64) As Boolean
        Dim tmp As String
        ' Zero-pads to 11 digits, for example 1200000000 is sent as "01200000000".
        tmp = Format(Dat, "00000000000")
        CmdProcess(pState.ADR, Cmd, tmp, 500)
        Return pAck
    End Function

    Public Function SetDouble(Cmd As String, Dat As Double) As Boolean

        Dim tmp As String

        ' Printed with the dot separator from pSep, for example 12.5 becomes "12.5".
        tmp = Convert.ToString(Dat, pSep)

        CmdProcess(pState.ADR, Cmd, tmp, 500)
        Return pAck

    End Function

    Public Function SetBoolean(Cmd As String, Dat As Boolean) As Boolean
        Dim tmp As String
        If Dat Then
            tmp = "1"
        Else
            tmp = "0"
        End If
        CmdProcess(pState.ADR, Cmd, tmp, 500)
        Return pAck
    End Function

    Public Function SetGain(Cmd As String, Dat As Double) As Boolean
        Dim tmp As String
        ' Format uses the current culture, so a decimal comma is swapped for a dot. For example
        ' 3.14 becomes "03.1", then "+03.1", and -8 becomes "-08.0".
        tmp = Format(Dat, "00.0")
        tmp = Replace(tmp, ",", ".")
        ' Negative values already carry "-" from Format, so only zero and positive values get an
        ' explicit sign.
        If (Dat >= 0) Then
            tmp = "+" & tmp
        End If
        CmdProcess(pState.ADR, Cmd, tmp, 500)
        Return pAck
    End Function

    Public Function SetDigit(Cmd As String, Dat As Integer) As Boolean
        Dim tmp As String
        ' Whole number with no padding, for example 4 becomes "4".
        tmp = Format(Dat, "0")
        CmdProcess(pState.ADR, Cmd, tmp, 500)
        Return pAck
    End Function

    Public Function SetRxFreq(Val As Int64) As Boolean
        ' Out-of-range values are rejected without sending anything, and the cache is left as it
        ' was.
        If Val > (pState.RX_FMax) Or Val < pState.RX_FMin Then
            Return False
        Else
            Dim b As Boolean = SetLong("RFf", Val)
            If pAck Then
                pState.RX_FCur = Val
            End If
            Return b
        End If
    End Function

    Public Function SetRxIF70(IF70 As Boolean) As Boolean
        ' The unit takes the opposite sense, so IF70 True is sent as "0"; the cache still stores
        ' the caller's value.
        Dim b As Boolean = SetBoolean("RFi", Not IF70)
        If pAck Then
            pState.RX_IF70 = IF70
        End If
        Return b
    End Function

    Public Function SetRxSInv(Inv As Boolean) As Boolean
        Dim tmp As Integer
        ' 2 selects inversion and 1 normal, the encoding _GetRxSInv reads back.
        If Inv Then
            tmp = 2
        Else
            tmp = 1
        End If
        Dim b As Boolean = SetDigit("RMi", tmp)
        If pAck Then
            pState.RX_SInv = Inv
        End If
        Return b
    End Function

    Public Function SetRxGain(Val As Double) As Boolean
        Dim b As Boolean = SetGain("RGg", Val)
        If pAck Then
            pState.RX_GCur = Val
        End If
        Return b
    End Function

    Public Function SetTxFreq(Val As Int64) As Boolean
        If Val > (pState.TX_FMax) Or Val < pState.TX_FMin Then
            Return False
        Else
            Dim b As Boolean = SetLong("TFf", Val)
            If pAck Then
                pState.TX_FCur = Val
            End If
            Return b
        End If
    End Function


    Public Function SetTxIF70(IF70 As Boolean) As Boolean
        Dim b As Boolean = SetBoolean("TFi", Not IF70)
        If pAck Then
            pState.TX_IF70 = IF70
        End If
        Return b
    End Function

    Public Function SetTxSInv(Inv As Boolean) As Boolean
        Dim tmp As Integer
        If Inv Then
            tmp = 2
        Else
            tmp = 1
        End If
        Dim b As Boolean = SetDigit("TMi", tmp)
        If pAck Then
            pState.TX_SInv = Inv
        End If
        Return b
    End Function

    Public Function SetTxGain(Val As Double, Num As Byte) As Boolean

        Dim b As Boolean
        If Num = 0 Then
            b = SetGain("TGi", Val)
        Else
            b = SetGain("TGg", Val)
        End If

        If pAck Then
            ' Num selects the TGi (0) or TGg (1) command and the matching cache slot; any nonzero
            ' Num uses TGg.
            pState.TX_GCur(Num) = Val
        End If
        Return b

    End Function

    Public Function SetTxEnable(En As Boolean) As Boolean
        Dim b As Boolean = SetBoolean("TTt", En)
        If pAck Then
            pState.TX_EnaO = En
        End If
        Return b
    End Function

    Public Function SetTxAttOut(Att As Boolean) As Boolean
        Dim b As Boolean = SetBoolean("TGa", Att)
        If pAck Then
            pState.TX_AttO = Att
        End If
        Return b
    End Function

    Public Function SaveMemory(Num As Integer) As Boolean
        ' Only slots 0 to 5 are accepted; other numbers return False without sending.
        If Num < 0 Or Num > 5 Then
            Return False
        Else
            Return SetDigit("SCs", Num)
        End If
    End Function

    Public Function LoadMemory(Num As Integer) As Boolean
        If Num < 0 Or Num > 5 Then
            Return False
        Else
            Dim b As Boolean = SetDigit("SCg", Num)
            If pAck Then
                ' Recalling a preset changes the unit's settings, so the cache is refreshed from
                ' the unit.
                GetAll()
            End If
            Return b
        End If
    End Function

End Class

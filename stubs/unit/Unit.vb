' Stand-in for the LCU2042 converter unit, which is not here. It speaks the unit's side of the
' serial protocol on its standard input and output, so that socat can put it behind a pty:
' requests STX, address, command, data, ETX, XOR checksum; replies ACK or NAK, address, command,
' data, ETX, XOR checksum. Data "?" reads a value, ">" and "<" its lower and upper limit, anything
' else sets it. It answers its own address (first argument, default 1) and the id address "o".
' Each value it takes is traced on standard error as Cmd=Data.
Imports System.Globalization

Module Unit
    Const STX As Integer = &H2
    Const ETX As Integer = &H3
    Const ACK As Char = Chr(&H6)
    Const NAK As Char = Chr(&H15)

    ' Settable values, kept as last set.
    Private Values As New Dictionary(Of String, String) From {
        {"RFf", "01200000000"}, {"RFi", "1"}, {"RMi", "1"}, {"RGg", "+28.0"},
        {"TFf", "01450000000"}, {"TFi", "1"}, {"TMi", "1"}, {"TGi", "+00.0"}, {"TGg", "-08.0"},
        {"TTt", "0"}, {"TGa", "1"}}
    Private Limits As New Dictionary(Of String, String()) From {
        {"RFf", {"00950000000", "02150000000"}}, {"TFf", {"00950000000", "02150000000"}},
        {"RGg", {"+00.0", "+40.0"}}, {"TGi", {"-10.0", "+10.0"}}, {"TGg", {"-23.0", "+00.0"}}}
    ' Fixed readings: id, self-test, serial number, temperatures, voltages and locks (0 locked).
    Private Readings As New Dictionary(Of String, String) From {
        {"0", "LCU2042 V1.0"}, {"SSs", "OK"}, {"SLs", "20420117"},
        {"Stt", "+36.5"}, {"Cst", "+41.0"}, {"Cov", "2.48"}, {"Csl", "0"}, {"Czs", "0"},
        {"Rsi", "0"}, {"Tsi", "0"}, {"Rsp", "0"}, {"Tsp", "0"},
        {"Sza", "+5.02"}, {"Szb", "-4.98"}, {"Szc", "+15.10"}, {"Szd", "-14.93"}}
    Private Presets(5) As Dictionary(Of String, String)

    Sub Main(ByVal Args As String())
        Dim Adr As Char = "1"c
        If Args.Length > 0 Then Adr = Chr(48 + CInt(Args(0)))
        Dim Input As IO.Stream = Console.OpenStandardInput()
        Dim Output As IO.Stream = Console.OpenStandardOutput()
        For i As Integer = 0 To 5
            Presets(i) = New Dictionary(Of String, String)(Values)
        Next
        Do
            Dim b As Integer = Input.ReadByte()
            If b < 0 Then Exit Do
            If b <> STX Then Continue Do
            Dim Frame As String = Chr(STX)
            Do
                b = Input.ReadByte()
                If b < 0 Then Exit Sub
                Frame &= Chr(b)
            Loop Until b = ETX
            b = Input.ReadByte()
            If b <> Checksum(Frame) OrElse Frame.Length < 4 Then Continue Do
            Dim FrameAdr As Char = Frame(1)
            If FrameAdr <> Adr And FrameAdr <> "o"c Then Continue Do
            Dim Body As String = Frame.Substring(2, Frame.Length - 3)
            Dim n As Integer = 0
            While n < Body.Length AndAlso Char.IsLetter(Body(n))
                n += 1
            End While
            If n = 0 Then n = 1
            Dim Cmd As String = Body.Substring(0, n)
            Dim Dat As String = Body.Substring(n)
            Dim Ok As Boolean = Process(Cmd, Dat)
            Dim Reply As String = If(Ok, ACK, NAK) & FrameAdr & Cmd & Dat & Chr(ETX)
            Reply &= Chr(Checksum(Reply))
            Dim Bytes As Byte() = Text.Encoding.ASCII.GetBytes(Reply)
            Output.Write(Bytes, 0, Bytes.Length)
            Output.Flush()
        Loop
    End Sub

    ' Carries out one command; Dat comes back holding the reply's data. Returns False for a NAK.
    Private Function Process(ByVal Cmd As String, ByRef Dat As String) As Boolean
        If Readings.ContainsKey(Cmd) Then
            If Dat <> "?" Then Return False
            Dat = Readings(Cmd)
            Return True
        End If
        If Cmd = "SCs" Or Cmd = "SCg" Then
            Dim n As Integer
            If Not Integer.TryParse(Dat, n) OrElse n < 0 OrElse n > 5 Then Return False
            Console.Error.WriteLine(Cmd & "=" & Dat)
            If Cmd = "SCs" Then
                Presets(n) = New Dictionary(Of String, String)(Values)
            Else
                Values = New Dictionary(Of String, String)(Presets(n))
            End If
            Return True
        End If
        If Not Values.ContainsKey(Cmd) Then Return False
        If Dat = "?" Then
            Dat = Values(Cmd)
            Return True
        End If
        If Dat = ">" Or Dat = "<" Then
            If Not Limits.ContainsKey(Cmd) Then Return False
            Dat = Limits(Cmd)(If(Dat = ">", 0, 1))
            Return True
        End If
        If Limits.ContainsKey(Cmd) Then
            Dim v As Double
            If Not Double.TryParse(Dat, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return False
            If v < Number(Limits(Cmd)(0)) Or v > Number(Limits(Cmd)(1)) Then Return False
        ElseIf Dat = "" Then
            Return False
        End If
        Values(Cmd) = Dat
        Console.Error.WriteLine(Cmd & "=" & Dat)
        Return True
    End Function

    Private Function Number(ByVal Dat As String) As Double
        Return Double.Parse(Dat, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    ' XOR of every character of the frame, first to last.
    Private Function Checksum(ByVal Frame As String) As Integer
        Checksum = 0
        For Each c As Char In Frame
            Checksum = Checksum Xor AscW(c)
        Next
    End Function
End Module

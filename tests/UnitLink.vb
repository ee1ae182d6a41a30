Imports System.IO

''' <summary>
''' Starts the unit stand-in behind a pty linked as Dir/COM1, as start.sh does, and stops it on
''' Dispose. Also gives a fresh program name for settings, so no test sees another's.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Public Class UnitLink
    Implements IDisposable
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Public ReadOnly AppName As String = "TEST_" & Guid.NewGuid().ToString("N")
    Private Socat As Process
    Private Trace As New List(Of String)

    ''' <summary>With Replies, a unit that sends just those frames once it is spoken to, then only listens.</summary>
    Public Sub New(Optional ByVal Address As Integer = 1, Optional ByVal Replies As String = Nothing)
        Directory.CreateDirectory(Dir)
        Dim Unit As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LCU2042Unit.exe")
        Dim Peer As String = "EXEC:mono " & Unit & " " & Address
        If Replies IsNot Nothing Then
            File.WriteAllText(Dir & "/replies", Replies, Text.Encoding.ASCII)
            Peer = "SYSTEM:head -c 1 >/dev/null; cat " & Dir & "/replies; cat >/dev/null"
        End If
        Dim Info As New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Dir & "/COM1 """ & Peer & """")
        Info.UseShellExecute = False
        Info.RedirectStandardError = True
        Socat = Process.Start(Info)
        AddHandler Socat.ErrorDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then SyncLock Trace : Trace.Add(e.Data) : End SyncLock
        Socat.BeginErrorReadLine()
        Dim Limit As Date = Now.AddSeconds(10)
        While Not File.Exists(Dir & "/COM1") And Now < Limit
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>The port name as the program takes it: Name and the port number 1.</summary>
    Public ReadOnly Property PortName As String
        Get
            Return Dir & "/COM"
        End Get
    End Property

    ''' <summary>The last value the unit took for Cmd, from its trace ("" for none).</summary>
    Public Function Held(ByVal Cmd As String) As String
        Threading.Thread.Sleep(200)
        SyncLock Trace
            Dim Last As String = Trace.FindLast(Function(Line) Line.StartsWith(Cmd & "="))
            Return If(Last Is Nothing, "", Last.Substring(Cmd.Length + 1))
        End SyncLock
    End Function

    ''' <summary>A reply frame as the unit sends it: ACK, Body (address, command, data), ETX, XOR checksum.</summary>
    Public Shared Function Frame(ByVal Body As String) As String
        Dim Reply As String = Chr(6) & Body & Chr(3)
        Return Reply & Chr(Reply.Aggregate(0, Function(Sum, c) Sum Xor AscW(c)))
    End Function

    Public Function Settings() As RxControl.Settings
        Return New RxControl.Settings(AppName, "SOFTWARE\RxControl")
    End Function

    ''' <summary>
    ''' Starts the main window under the default name on the link, with the settings a user saved;
    ''' Fresh drops what earlier runs saved.
    ''' </summary>
    Public Function Start(Optional ByVal TxEnable As Boolean = False, Optional ByVal Fresh As Boolean = True) As LCU2042.NET.LCU2042
        If Fresh Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\RxControl\LCU2042", False)
        Dim Saved As New RxControl.Settings("LCU2042", "SOFTWARE\RxControl")
        Saved.Save("Serial", PortName)
        Saved.Save("TxEnable", TxEnable)
        Dim Window As New LCU2042.NET.LCU2042()
        Ui.Show(Window)
        Return Window
    End Function

    ''' <summary>A driver opened on the unit and initialised from this link's settings.</summary>
    Public Function Driver() As LCU2042.NET.LCU2042_P
        Dim LCU_P As New LCU2042.NET.LCU2042_P(Settings())
        Assert.True(LCU_P.Open(PortName, 1, 9600, 1))
        Assert.True(LCU_P.Init(True))
        Return LCU_P
    End Function

    ''' <summary>Stops (or lets go on) the unit, so that it gives no reply meanwhile.</summary>
    Public Sub Pause(ByVal Paused As Boolean)
        Run("pkill", If(Paused, "-STOP", "-CONT") & " -P " & Socat.Id).WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' socat ends with the unit.
        Run("pkill", "-KILL -P " & Socat.Id).WaitForExit()
        Socat.WaitForExit()
        Directory.Delete(Dir, True)
    End Sub
End Class

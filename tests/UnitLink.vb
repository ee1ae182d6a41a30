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

    Public Sub New(Optional ByVal Address As Integer = 1)
        Directory.CreateDirectory(Dir)
        Dim Unit As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LCU2042Unit.exe")
        Socat = Process.Start("socat", "pty,raw,echo=0,link=" & Dir & "/COM1 ""EXEC:mono " & Unit & " " & Address & """")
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

    Public Function Settings() As RxControl.Settings
        Return New RxControl.Settings(AppName, "SOFTWARE\RxControl")
    End Function

    ''' <summary>A driver opened on the unit and initialised from this link's settings.</summary>
    Public Function Driver() As LCU2042.NET.LCU2042_P
        Dim LCU_P As New LCU2042.NET.LCU2042_P(Settings())
        Assert.True(LCU_P.Open(PortName, 1, 9600, 1))
        Assert.True(LCU_P.Init(True))
        Return LCU_P
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Socat.Kill()
        Socat.WaitForExit()
        Directory.Delete(Dir, True)
    End Sub
End Class

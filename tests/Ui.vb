Imports System.Reflection

''' <summary>
''' Drives windows as a user does: real keys and clicks through the X server (xdotool), then pumps
''' the window's messages.
''' </summary>
Public Module Ui
    Public Sub Pump(Optional ByVal Ms As Integer = 300)
        Dim Limit As Date = Now.AddMilliseconds(Ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < Limit
    End Sub

    ''' <summary>Starts a program directly, not through a shell.</summary>
    Public Function Run(ByVal File As String, ByVal Args As String, Optional ByVal Capture As Boolean = False) As Process
        Dim Info As New ProcessStartInfo(File, Args)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = Capture
        Return Process.Start(Info)
    End Function

    ''' <summary>Starts the program as a user does, with NAME as its argument.</summary>
    Public Function Program(ByVal Name As String) As Process
        Return Run("mono", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LCU2042NET.exe") & " " & Name)
    End Function

    ''' <summary>Waits up to 30 seconds for a window whose title matches Title, and gives it the keyboard.</summary>
    Public Function WaitFor(ByVal Title As String) As Boolean
        ' xdotool's search stops on an X error when a window goes while it walks the tree, as the
        ' program's windows do while it starts: search again until the 30 seconds are out.
        Dim Limit As Date = Now.AddSeconds(30)
        Dim Search As Process
        Do
            Search = Run("timeout", "30 xdotool search --sync --onlyvisible --name """ & Title & """ windowfocus --sync")
            Search.WaitForExit()
        Loop While Search.ExitCode <> 0 AndAlso Now < Limit
        Pump()
        Return Search.ExitCode = 0
    End Function

    ''' <summary>
    ''' Runs Act on the first T window that opens while Trigger runs, inside its modal loop. Act
    ''' records what it finds and closes the window; asserts come after.
    ''' </summary>
    Public Sub OnDialog(Of T As Form)(ByVal Trigger As Action, ByVal Act As Action(Of T))
        Dim Tick As New Timer()
        Tick.Interval = 300
        AddHandler Tick.Tick, Sub()
                                  Dim Dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                  If Dialog Is Nothing OrElse Not Dialog.Visible Then Return
                                  Tick.Stop()
                                  Act(Dialog)
                              End Sub
        Tick.Start()
        Trigger()
        Tick.Dispose()
    End Sub

    Public Sub Xdo(ByVal Args As String)
        Run("xdotool", Args).WaitForExit()
        Pump()
    End Sub

    Public Sub Keys(ByVal Args As String)
        Xdo("key --delay 50 " & Args)
    End Sub

    ''' <summary>A click on the control's middle; Modifier ("shift") is held down through it.</summary>
    Public Sub Click(ByVal Ctl As Control, Optional ByVal Modifier As String = "")
        Dim At As Point = Ctl.PointToScreen(New Point(Ctl.Width \ 2, Ctl.Height \ 2))
        ClickAt(At, Modifier)
    End Sub

    Public Sub Click(ByVal Item As ToolStripItem)
        ClickAt(Item.Owner.PointToScreen(New Point(Item.Bounds.X + Item.Width \ 2, Item.Bounds.Y + Item.Height \ 2)), "")
    End Sub

    Private Sub ClickAt(ByVal At As Point, ByVal Modifier As String)
        If Modifier <> "" Then Xdo("keydown " & Modifier)
        Xdo("mousemove " & At.X & " " & At.Y & " click 1")
        If Modifier <> "" Then Xdo("keyup " & Modifier)
    End Sub

    ''' <summary>Shows the window and gives it the keyboard.</summary>
    Public Sub Show(ByVal Window As Form)
        Window.Show()
        Pump()
        Xdo("windowfocus --sync " & Window.Handle.ToString())
    End Sub

    ''' <summary>A private field of an object, as the program holds it.</summary>
    Public Function Field(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner)
    End Function

    ''' <summary>The boxes of a Digits control, first to last.</summary>
    Public Function Boxes(ByVal Digits As RxControl.Digits) As TextBox()
        Return CType(Field(Digits, "Boxes"), Collection).Cast(Of TextBox)().ToArray()
    End Function

    Public Function Shown(ByVal Digits As RxControl.Digits) As String
        Return String.Concat(Boxes(Digits).Select(Function(Box) Box.Text))
    End Function
End Module

''' <summary>RxControl.Digits in a window of its own, driven by real keys and clicks.</summary>
Public Class DigitsTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own window and an empty
    ''' Changes list.
    ''' </summary>
    Private Window As New Form()
    Private Changes As New List(Of String)

    Private Function Make(ByVal Signed As Boolean, ByVal Count As Integer) As RxControl.Digits
        Dim Digits As New RxControl.Digits(Window, 1, 24, 4, 4, Color.Black, Color.Green, Signed, Count, True, False, False)
        ' Step keys raise DigitChanged, and a typed entry taken with Return raises ValueChanged;
        ' setting Value in code logs neither, as the tests' Changes show.
        AddHandler Digits.DigitChanged, Sub(Value) Changes.Add("Digit " & Value)
        AddHandler Digits.ValueChanged, Sub(Value) Changes.Add("Value " & Value)
        Ui.Show(Window)
        Return Digits
    End Function

    <Fact>
    Public Sub EndDigitClampingAndThousandsMarks()
        Dim Digits As RxControl.Digits = Make(False, 7)
        Digits.EndDigit = 2
        Dim Box As TextBox() = Boxes(Digits)
        Assert.Equal("0", Box(6).Text)
        Assert.False(Box(6).TabStop)
        Assert.Equal(Color.DimGray, Box(5).ForeColor)
        Digits.MaxValue = 500000
        Digits.MinValue = 1000
        ' 9999999 is clamped to MaxValue 500000, and the unused leading box shows _.
        Digits.Value = 9999999
        Assert.Equal("_500000", Shown(Digits))
        Assert.Equal(500000L, Digits.Value)
        Dim Marks As PictureBox() = Field(Digits, "Mark")
        Assert.True(Marks(0).Visible)
        Assert.False(Marks(1).Visible)
        ' 5 is raised to MinValue 1000.
        Digits.Value = 5
        Assert.Equal("___1000", Shown(Digits))
        Digits.MinValue = 0
        Digits.Value = 999
        ' At 999 there is no thousands digit, so the first mark hides.
        Assert.False(Marks(0).Visible)
        Window.Close()
    End Sub

    <Fact>
    Public Sub StepsCarryAndStopAtTheEdges()
        Dim Digits As RxControl.Digits = Make(False, 4)
        Digits.MaxValue = 9000
        Digits.Value = 199
        Dim Box As TextBox() = Boxes(Digits)
        ' Box 2 is the tens digit: Up takes 199 to 209, carrying into the hundreds.
        Click(Box(2))
        Keys("Up")
        Assert.Equal("_209", Shown(Digits))
        Digits.Value = 8950
        ' 8950 plus 100 would be 9050, above MaxValue, so the step stops at 9000.
        Click(Box(1))
        Keys("Up")
        Assert.Equal("9000", Shown(Digits))
        Digits.Value = 3
        Click(Box(3))
        ' 3 steps down to 2, 1 and 0; the fourth Down finds 0 and changes nothing, so only three
        ' Digit entries follow.
        Keys("Down Down Down Down")
        Assert.Equal("___0", Shown(Digits))
        Assert.Equal({"Digit 209", "Digit 9000", "Digit 2", "Digit 1", "Digit 0"}, Changes)
        Window.Close()
    End Sub

    <Fact>
    Public Sub TypedDigitsTakenOnEnterDroppedOnEscape()
        Dim Digits As RxControl.Digits = Make(False, 4)
        Digits.Value = 1234
        Click(Boxes(Digits)(0))
        Xdo("type 9")
        Keys("Escape")
        Assert.Equal("1234", Shown(Digits))
        Assert.Empty(Changes)
        Click(Boxes(Digits)(0))
        ' Typing from box 0 overwrites the 1 and the 2 in turn, giving 5634 on Return.
        Xdo("type 56")
        Keys("Return")
        Assert.Equal("5634", Shown(Digits))
        Assert.Equal({"Value 5634"}, Changes)
        Window.Close()
    End Sub

    <Fact>
    Public Sub SignedModeKeepsASignBox()
        Dim Digits As RxControl.Digits = Make(True, 5)
        Digits.MinValue = -9999
        Digits.Value = -42
        Assert.Equal("__-42", Shown(Digits))
        Assert.Equal(-42L, Digits.Value)
        Dim Box As TextBox() = Boxes(Digits)
        ' Box 3 is the tens digit; Down lowers the value by ten, from -42 to -52.
        Click(Box(3))
        Keys("Down")
        Assert.Equal("__-52", Shown(Digits))
        Assert.Equal(-52L, Digits.Value)
        Digits.Value = 42
        Assert.Equal("__+42", Shown(Digits))
        ' Box 2 is the sign box; a digit typed there is not taken.
        Click(Box(2))
        Xdo("type 7")
        Keys("Return")
        Assert.Equal("__+42", Shown(Digits))
        Window.Close()
    End Sub
End Class

''' <summary>
''' Builds a row of one-character TextBoxes on the given form that together show and edit a whole
''' number with a fixed count of digits, an optional sign box and optional thousands marks. SetValue
''' writes a number into the boxes right to left, blanking leading zeros, and GetValue reads it
''' back; the Value property goes through both. Handlers on each box move the selection, step the
''' digit under it with Up/Down or the wheel (raising DigitChanged at once), or take typed digits in
''' a lighter color until Enter reads the boxes, rewrites them and raises ValueChanged. The state
''' they share is the box collection, the selected box, pValue and pDigit, the count of trailing
''' boxes held as gray zeros.
''' </summary>
Public Class Digits
    Property MaxValue As Long = 100
    Property MinValue As Long = 0
    Public Event DigitChanged(ByVal Value As Long)
    Public Event ValueChanged(ByVal Value As Long)

    ''' <summary>
    ''' Called after every selection change so the box shows only its highlighted character and no
    ''' blinking caret.
    ''' </summary>
    Private Declare Function HideCaret Lib "user32" (ByVal hWnd As IntPtr) As Int32
    ' Members
    Private Holder As TextBox
    Private Boxes As New Collection
    ''' <summary>
    ''' The box that last took the selection; Click, hover, Escape and digit stepping unselect or
    ''' reselect through it.
    ''' </summary>
    Private oSelected = Nothing
    ''' <summary>
    ''' Lock object held only while DigitChanged is raised.
    ''' </summary>
    Private bLocked = New Object
    Private bEnabled As Boolean = True
    Private bSigned As Boolean = False
    ''' <summary>
    ''' Count of trailing boxes fixed at "0"; only boxes 1 to pCount - pDigit can be selected or
    ''' stepped.
    ''' </summary>
    Private pDigit As Integer
    Private pSize As Size
    Private pCount As Integer
    Private pTop As Integer
    Private pLeft As Integer
    Private pBColor As Color = Color.Black
    Private pFColor As Color = Color.Red
    Private pBorder As Boolean = False
    Private pValue As Long
    Private bFocus As Boolean = False
    Private bDotMarks As Boolean = False
    Private bMouseSel As Boolean = False
    Private Mark() As PictureBox
    '
    'Properties
    '
    Property EndDigit As Integer
        Get
            Return pDigit
        End Get

        Set(ByVal value As Integer)
            ' A value above pCount is stored as pCount and no boxes are recolored on this path.
            If value > pCount Then
                pDigit = pCount
            Else
                pDigit = value
                Dim i As Integer
                ' Example: Count 6 and EndDigit 2 leave boxes 1 to 4 editable and tabbable, and
                ' boxes 5 and 6 become gray "0" boxes.
                For i = 1 To pCount - pDigit
                    Boxes(i).TabStop = True
                    If Boxes(i).text <> "_" Then
                        Boxes(i).Forecolor = pFColor
                        Boxes(i).Refresh()
                    End If
                Next
                For i = pCount - pDigit + 1 To pCount
                    Boxes(i).TabStop = False
                    Boxes(i).Forecolor = Color.DimGray
                    Boxes(i).Text = "0"
                    Boxes(i).Refresh()
                Next
            End If
        End Set
    End Property

    Property Value As Long
        Get
            ' The getter rereads the boxes each time, so typed digits not yet committed with Enter
            ' are included.
            pValue = GetValue()
            Return pValue
        End Get
        Set(ByVal value As Long)
            pValue = value
            SetValue(value)
        End Set
    End Property

    Property Enabled() As Long
        Get
            Return bEnabled
        End Get
        Set(ByVal value As Long)
            ' Any nonzero Long counts as enabled.
            bEnabled = CBool(value)
            SetEnabled(CBool(value))
        End Set
    End Property

    ReadOnly Property Size As Size
        Get
            Return pSize
        End Get
    End Property

    Public Sub New(ByVal Form As Object, ByVal TabIndex As Integer, ByVal Size As Integer,
                   ByVal Top As Integer, ByVal Left As Integer,
                   ByVal BackColor As Color, ByVal ForeColor As Color,
                   ByVal Signed As Boolean, ByVal Count As Integer,
                   Optional ByVal DotMarks As Boolean = False, Optional ByVal Border As Boolean = False,
                   Optional ByVal MouseSelect As Boolean = True)

        Me.pDigit = 0
        bDotMarks = DotMarks
        bMouseSel = MouseSelect
        bSigned = Signed
        pCount = Count
        pFColor = ForeColor
        pBColor = BackColor
        pBorder = Border
        ' The hidden holder box takes the focus whenever a digit box is unselected, so no digit
        ' keeps its highlight.
        Holder = AddHolder(Form.Controls)

        Dim digitFont As New Font("Courier New", Size, FontStyle.Bold)
        Dim nSize As Size = TextRenderer.MeasureText("8", digitFont)
        ' Each box is a little narrower than the measured "8", and the next box starts 2 or 4
        ' pixels inside that width so the boxes touch or overlap slightly.
        Dim dx As Integer = nSize.Width - Int(Size / 2.2)
        Dim dy As Integer = nSize.Height - Int(Size / 2.2)

        Dim i As Integer
        Dim x As Integer = Left
        For i = 1 To Count
            Boxes.Add(AddDigit(Form.Controls, Top, x, digitFont, dx, dy))
            Boxes(i).TabIndex = TabIndex - 1 + i
            Boxes(i).TabStop = True
            If pBorder Then
                x += dx - 2
            Else
                x += dx - 4
            End If
        Next

        ' Set default values
        oSelected = Boxes(1)
        ' Example: Count 5 gives MaxValue 99999, while MinValue 0 clamps negative values until the
        ' caller lowers it.
        MaxValue = Math.Pow(10, Count) - 1
        MinValue = 0
        pSize.Height = nSize.Height - 2
        pSize.Width = x - Left + 4

        '
        ' Add dot marks
        '
        Dim j As Long = Count / 3 - 0.5
        ' j comes from converting Count / 3 - 0.5 to Long; for example Count 7 gives 1.83, which
        ' rounds to 2 marks.
        ReDim Mark(0 To j - 1)
        For i = 0 To j - 1
            ' Mark i sits at the left edge of the third box from the right for i 0, then every
            ' three boxes further left; with Count 7, mark 0 is at box 5, between thousands and
            ' hundreds.
            Dim n As Integer = pCount - 3 * i - 2
            Mark(i) = New PictureBox
            Form.Controls.Add(Mark(i))
            Mark(i).Height = Math.Max(Int(nSize.Width / 10), 2)
            Mark(i).Width = Mark(i).Height
            Mark(i).Left = Boxes(n).Left - (Mark(i).Width - 1) / 2 + 1
            Mark(i).Top = Top + nSize.Height - Mark(i).Height * 2 - 4
            Mark(i).BackColor = pFColor
            ' Marks start hidden; SetMarks shows them only once the value is large enough.
            Mark(i).Visible = False
            Mark(i).BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Returns False only for an index outside 1 to Count; otherwise the index may be moved up, at
    ''' least to the first figure shown, but not past the last box before the fixed trailing ones.
    ''' </summary>
    Public Function SetFocus(ByVal Index As Integer, ByVal Status As Boolean) As Boolean
        If Index < 1 Or Index > pCount Then Return False
        If Index < GetFirst() Then Index = GetFirst()
        If pDigit > 0 And Index > pCount - pDigit Then Index = pCount - pDigit
        Focus(Boxes(Index), Status)
        Return True
    End Function

    ' Procedures Creates component
    Private Function AddHolder(ByVal Form As Object) As TextBox
        Dim ret As New TextBox
        Form.Add(ret)
        ret.Font = New Font("Courier New", 8)
        ret.BackColor = Color.Black
        ret.ForeColor = Color.Black
        ret.MaxLength = 1
        ret.Multiline = False
        ret.Text = ""
        ' Placed off-form and hidden; it serves only as a focus target in Focus.
        ret.Left = -100
        ret.Top = -100
        ret.Width = 10
        ret.Height = 10
        ret.Visible = False
        Return ret
    End Function

    Private Function AddDigit(ByVal Form As Object, ByVal Top As Integer, ByVal Left As Integer, ByVal Font As Font, ByVal Width As Integer, ByVal Height As Integer) As TextBox
        Dim ret As New TextBox
        Form.Add(ret)
        AddHandler ret.Click, AddressOf Click
        AddHandler ret.MouseWheel, AddressOf MouseWheel
        AddHandler ret.PreviewKeyDown, AddressOf PreviewKeyDown
        AddHandler ret.KeyUp, AddressOf KeyUp
        AddHandler ret.KeyDown, AddressOf KeyDown
        AddHandler ret.KeyPress, AddressOf KeyPress
        AddHandler ret.MouseHover, AddressOf MouseHover
        AddHandler ret.MouseLeave, AddressOf MouseLeave
        ret.Font = Font
        ret.HideSelection = True
        ret.TextAlign = HorizontalAlignment.Center
        ret.BackColor = pBColor
        ret.ForeColor = pFColor
        ret.MaxLength = 1
        ret.Multiline = False
        ret.Height = Height
        ret.Width = Width
        ret.Text = "_"
        ret.Left = Left
        ret.Top = Top
        ret.TextAlign = HorizontalAlignment.Center
        If pBorder Then
            ret.BorderStyle = BorderStyle.FixedSingle
        Else
            ret.BorderStyle = BorderStyle.None
        End If
        Return ret
    End Function

    ' Sets enable and disable mode
    Private Function SetEnabled(ByVal value As Boolean) As Boolean
        For i = 1 To pCount
            Boxes(i).enabled = value
        Next
        If bDotMarks Then
            ' Disabled marks are drawn in a dark system gray, and enabled ones go back to the
            ' digit color.
            For i = 0 To Mark.Count() - 1
                Mark(i).Enabled = value
                If value Then
                    Mark(i).BackColor = pFColor
                Else
                    Mark(i).BackColor = SystemColors.ControlDarkDark
                End If
            Next
        End If
        Return value
    End Function

    ' Get value
    Private Function GetValue() As Long
        Dim v As Long = 0
        Dim i As Integer
        Dim s As Char

        ' Reading starts at the first box holding a figure, so leading blanks and the sign box are
        ' skipped; a blank inside the range reads as 0.
        For i = GetFirst() To pCount
            s = Left(Boxes(i).text, 1)
            If s = "_" Then s = "0"
            v = v * 10 + Val(s)
        Next

        If bSigned Then
            ' GetSign returns 0 when no box shows "+" or "-", and then the value stays positive.
            i = GetSign()
            If i Then
                If Left(Boxes(i).text, 1) = "-" Then
                    v = -1 * v
                End If
            End If
        End If

        Return v
    End Function

    ' Set value
    Private Function SetValue(ByVal value As Long) As Boolean
        Dim s As String
        Dim n As Boolean = True
        Dim c, a As Double

        ' Limit values
        If value > MaxValue Then
            value = MaxValue
            SetValue = False
            pValue = value
        End If
        If value < MinValue Then
            value = MinValue
            SetValue = False
            pValue = value
        End If

        ' Unsigned numbers and zero get a blank where the sign would go.
        s = "_"
        If bSigned Then
            If value < 0 Then s = "-"
            If value > 0 Then s = "+"
        End If
        c = value

        ' Digits are peeled off from the right and box pCount + 1 - p receives them. Example:
        ' Count 5, signed, -42 yields digits 2 and 4, then "-" in box 3 and blanks in boxes 1 and
        ' 2.
        For p As Double = 1 To pCount
            a = Math.Abs(c Mod 10)
            c = (c - (c Mod 10)) / 10
            ' The fixed trailing boxes and the one just before them always get a digit, so at
            ' least one figure shows even for 0.
            If p <= pDigit + 1 Then
                If p > pDigit Then Boxes(pCount + 1 - p).ForeColor = pFColor
                Boxes(pCount + 1 - p).Text = a
            Else
                ' A leading zero becomes the sign box if it is the first such position in signed
                ' mode; otherwise it is drawn "_" in the background color so it does not show.
                If c = 0 And a = 0 Then
                    If n And bSigned Then
                        Boxes(pCount + 1 - p).ForeColor = pFColor
                        Boxes(pCount + 1 - p).Text = s
                        n = False
                    Else
                        Boxes(pCount + 1 - p).ForeColor = pBColor
                        Boxes(pCount + 1 - p).Text = "_"
                    End If
                Else
                    Boxes(pCount + 1 - p).ForeColor = pFColor
                    Boxes(pCount + 1 - p).Text = a
                End If
            End If
        Next

        If bDotMarks Then
            SetMarks()
        End If

        SetValue = True
    End Function

    ' Set visible state of digit marks
    Private Sub SetMarks()
        Dim d As Long = 1000
        For i = 0 To Mark.Count - 1
            ' Mark i shows once the absolute value reaches 1000 to the power i + 1; for example
            ' 1,500,000 shows marks 0 and 1.
            If Math.Abs(pValue) >= d Then
                Mark(i).Visible = True
            Else
                Mark(i).Visible = False
            End If
            d = d * 1000
        Next
    End Sub

    ' Manage focus mode
    Private Sub Focus(ByVal sender As Object, ByVal SetFocus As Boolean)
        If sender Is Nothing Then Exit Sub
        ' Selecting one character is what the box shows as the highlighted digit.
        If SetFocus Then
            oSelected = sender
            sender.SelectionStart = 0
            sender.SelectionLength = 1
            sender.Select()
        Else
            ' Unselecting clears the highlight and moves the focus to the hidden holder.
            sender.SelectionStart = 0
            sender.SelectionLength = 0
            Holder.Select()
        End If
        sender.Refresh()
        Call HideCaret(sender.Handle)
    End Sub

    ' Check if current value is a figure
    Private Function IsFigure(ByVal sender As TextBox) As Boolean
        Dim c As Char
        c = Left(sender.Text, 1)
        ' Any character other than blank or sign counts as a figure, including "0".
        If c <> "_" And c <> "+" And c <> "-" Then Return True
        Return False
    End Function

    ' Check if current value is a sign
    Private Function IsSign(ByVal sender As TextBox) As Boolean
        Dim c As Char
        c = Left(sender.Text, 1)
        If c = "+" Or c = "-" Then Return True
        Return False
    End Function

    Private Function GetFirst() As Integer
        Dim i As Integer
        For i = 1 To pCount
            If IsFigure(Boxes(i)) Then Return i
        Next
        ' With no figure at all, the last box is treated as the first figure.
        Return pCount
    End Function

    Private Function GetSign() As Integer
        Dim i As Integer
        For i = 1 To pCount
            If IsSign(Boxes(i)) Then Return i
        Next
        Return 0
    End Function

    ' Checks position of selected digit
    Private Function SenderDigitIndex(ByVal sender As Object) As Integer
        Dim i As Integer
        ' Fixed trailing boxes and boxes of other controls return 0, which callers treat as not
        ' selectable.
        For i = 1 To pCount - pDigit
            If Boxes(i).handle = sender.handle Then Return i
        Next
        Return 0
    End Function

    ' Increase/decrease digit value based on user actions
    Private Function SenderDigitInc(ByVal sender As Object, ByVal Up As Boolean) As Boolean
        Dim i As Integer
        Dim d As Integer
        If Up Then
            d = 1
        Else
            d = -1
        End If

        If Not IsFigure(sender) Then Return False

        i = SenderDigitIndex(sender)
        ' In signed mode the leftmost box is not stepped, but the key is still reported as
        ' handled.
        If bSigned And i = 1 Then Return True

        'Correct number of digits when first digit is 1 and decreases
        If i = GetFirst() And Not Up Then
            If Left(sender.text, 1) = "1" And pCount - i > pDigit Then
                i = i + 1
                oSelected = Boxes(i)
                Focus(sender, False)
            End If
        End If

        ' m is the place value of box i; n holds the digits to its right and o the digits at and
        ' left of it. Example: Count 4, value 1250, box 2 gives m 100, n 50, o 12, and Up gives
        ' 1350.
        Dim m As Long = Math.Pow(10, pCount - i)
        Dim n As Long = Value Mod m
        Dim o As Long = (Value - n) / m
        Dim v As Long

        v = o + d
        ' The upper part is stopped at zero and does not change sign. Example: -250 with Up on the
        ' hundreds box gives o -2, v -1, and -150 after adding n -50.
        If o > 0 And d < 0 Then v = Math.Max(o + d, 0)
        If o < 0 And d > 0 Then v = Math.Min(o + d, 0)
        ' When the upper part is zero, n is negated so that it takes the sign of the new upper
        ' part.
        If o = 0 And d > 0 And Value < 0 Then n = 0 - n
        If o = 0 And d < 0 And Value > 0 Then n = 0 - n
        v = v * m + n

        ' In signed mode one box is kept for the sign, so the limit drops by a digit; a step out
        ' of range is dropped but still reported as handled.
        If (Not bSigned And Math.Abs(v) >= Math.Pow(10, pCount)) Or (bSigned And Math.Abs(v) >= Math.Pow(10, pCount - 1)) Then 'Out of range
            Return True
        End If
        If Not bSigned And v < 0 Then Return True

        'Set value and raise event
        pValue = v
        SetValue(pValue)
        Focus(oSelected, True)
        ' The changed value is drawn and reselected before DigitChanged is raised.
        SyncLock bLocked
            RaiseEvent DigitChanged(pValue)
        End SyncLock
        Return True
    End Function

    ' Checks position and goes next or previous digit
    Private Function SenderDigitNext(ByVal sender As Object, ByVal Left As Boolean, ByVal Ends As Boolean) As Boolean
        Dim i As Integer
        Dim e As Integer
        Dim s As Integer

        i = SenderDigitIndex(sender)
        ' e is the last editable box and s the first, which in signed mode is the box just after
        ' the sign.
        e = pCount - pDigit
        s = 1
        If bSigned Then
            s = GetSign() + 1
        End If
        ' Moving left past s wraps to the last editable box, or to box 1 when Ends is set.
        If Left Then
            If Ends Then
                e = 1
            End If
            i = i - 1
            If i >= s Then
                Focus(Boxes(i), True)
            Else
                Focus(Boxes(e), True)
            End If
        Else
            ' Moving right past e wraps to the first box, or stays on the last editable box when
            ' Ends is set, as after typing a digit.
            If Ends Then
                s = e
            End If
            i = i + 1
            If i <= e Then
                Focus(Boxes(i), True)
            Else
                Focus(Boxes(s), True)
            End If
        End If
        Return True
    End Function

    Private Sub Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Fixed trailing boxes ignore clicks and keep their gray zero without a highlight.
        If SenderDigitIndex(sender) = 0 Then
            Exit Sub
        End If
        Focus(oSelected, False)
        Focus(sender, True)
    End Sub

    ' Handle mouse hover activity
    Private Sub MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        If bMouseSel = False Then Exit Sub
        If SenderDigitIndex(sender) = 0 Then
            Exit Sub
        End If
        Focus(oSelected, False)
        Focus(sender, True)
    End Sub

    ' Handle mouse leave activity
    Private Sub MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If bMouseSel = False Then Exit Sub
        ' Leaving any box drops its selection, so when mouse selection is on, the highlight lasts
        ' only while the pointer is over a box.
        Focus(sender, False)
    End Sub

    ' Handle mouse wheel activity
    Private Sub MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        SenderDigitInc(sender, e.Delta > 0)
    End Sub

    ' Capture Enter and Tab Keys
    Private Sub PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        ' Tab is left to normal form navigation; KeyUp then selects the box that received it.
        If e.KeyCode = Keys.Tab Then e.IsInputKey = False
    End Sub

    ' Try to handle Tab KeyUp because multiple KeyDown
    Private Sub KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The box that takes the Tab gets its KeyUp, so the selection is set there and not on the
        ' box that was left.
        If e.KeyCode = Keys.Tab Then
            Focus(sender, True)
            oSelected = sender
            e.Handled = True
        End If
        ' Set by KeyPress after a digit, so the box the cursor moved to is selected again once the
        ' key is released.
        If bFocus Then
            bFocus = False
            Focus(sender, True)
        End If
    End Sub

    ' Handle key pressings for text
    Private Sub KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Delete only writes "0" into a figure box; the value changes on the next read of the
        ' boxes.
        If e.KeyCode = Keys.Delete Then
            If IsFigure(sender) Then
                sender.Text = "0"
                Focus(sender, True)
            End If
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Escape Then
            ' Redraws the boxes from the last stored value, which drops typed digits not yet
            ' committed; when pValue is 0 the boxes stay as typed.
            If pValue <> 0 Then Me.Value = pValue
            Focus(oSelected, False)
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            ' Shift reverses Right into a move to the left.
            e.Handled = SenderDigitNext(sender, e.Shift Or e.KeyCode = Keys.Left, False)
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            e.Handled = SenderDigitInc(sender, e.KeyCode = Keys.Up)
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' Enter commits the typed digits: it reads the boxes, then clamps and redraws them,
            ' and raises ValueChanged with the result.
            pValue = GetValue()
            SetValue(pValue)
            RaiseEvent ValueChanged(pValue)
            e.SuppressKeyPress = True
            e.Handled = True
        End If
        e.Handled = False
    End Sub

    ' Handle key pressings for digits
    Private Sub KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim v As Char
        ' Only ASCII 0 to 9 pass; every other character is dropped.
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Then
            v = Left(sender.text, 1)
            If (bSigned And IsFigure(sender)) Or Not bSigned Then
                Dim clr As Color = Nothing
                ' A typed digit is shown lighter until it is committed. Example: red (255, 0, 0)
                ' becomes (255, 128, 128).
                clr = Color.FromArgb(pFColor.A, Math.Min(pFColor.R + 128, 255), _
                             Math.Min(pFColor.G + 128, 255), _
                             Math.Min(pFColor.B + 128, 255))
                sender.ForeColor = clr
            Else
                ' In signed mode a digit typed on the sign box is turned back into that sign, and
                ' one typed on a blank box stays a blank.
                If IsSign(sender) Then
                    e.KeyChar = v
                Else
                    e.KeyChar = "_"
                End If
            End If
            ' With Ends set, the cursor moves right after each digit and stops on the last
            ' editable box.
            SenderDigitNext(sender, False, True)
            bFocus = True
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class

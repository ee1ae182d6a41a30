''' <summary>
''' Settings form that shows and tests the link of the LCU_P unit it is given, placed 4 pixels right
''' and down from X, Y. On load it records the port settings if the unit already reports itself
''' initialised. A test opens and initialises the unit with the entered values, sets Tested on
''' success, then reopens the recorded settings.
''' </summary>
Public Class LCUConf

    Private sComNam As String
    Private sComPrt As Integer
    Private sComAdr As Integer
    ''' <summary>
    ''' True only if the unit was initialised at load; it gates the reopen after a test.
    ''' </summary>
    Private Opened As Boolean = False

    Public X As Integer
    Public Y As Integer
    Public LCU_P As LCU2042_P
    Public State As Integer
    Public Tested As Boolean = False
    Public ComSpd As Integer = 9600

    Private Sub LCUConf_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Left = X + 4
        Me.Top = Y + 4

        If Not IsNothing(LCU_P) Then
            If LCU_P.IsInit() Then
                Opened = True
                sComNam = ComNam.Text
                sComPrt = Convert.ToInt32(ComPrt.Value)
                sComAdr = Convert.ToInt32(ComAdr.Value)
                lTst.Text = "OK"
            ElseIf State = 1 Then
                lTst.Text = "Err. Comm"
            Else
                lTst.Text = "Err. Unit"
            End If

            Me.Text = Me.Text & " - v" & Application.ProductVersion

        End If

    End Sub

    Private Sub bTst_Click(sender As Object, e As EventArgs) Handles bTst.Click

        ' Without a unit there is no link to test.
        If IsNothing(LCU_P) Then
            Return
        End If

        Dim sPort As String = ComNam.Text
        Dim iPortNo As Integer = Convert.ToInt32(ComPrt.Value)
        Dim iAddr As Integer = Convert.ToInt32(ComAdr.Value)

        lTst.Text = "Testing .."

        ' The address must be 0 to 255 to convert with CByte.
        If Not LCU_P.Open(sPort, iPortNo, ComSpd, CByte(iAddr)) Then
            lTst.Text = "Err. Comm"
        Else
            If Not LCU_P.Init(True) Then
                lTst.Text = "Err. Unit"
            Else
                lTst.Text = "OK"
                Tested = True
            End If
        End If
        ' Restores the link recorded at load, so a trial with other settings is not kept; the
        ' result label still shows the test outcome.
        If Opened Then LCU_P.Open(sComNam, sComPrt, ComSpd, CByte(sComAdr))
    End Sub
End Class

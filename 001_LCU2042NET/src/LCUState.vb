''' <summary>
''' On load, places itself at X+4, Y+4 and fills its labels with supply voltages and lock states
''' read from LCU_P.
''' </summary>
Public Class LCUState
    Public X, Y As Integer
    Public LCU_P As LCU2042_P = Nothing

    ''' <summary>
    ''' Maps a lock code to text: 0 gives "LCK", 1 gives "ERR", and any other value gives "???".
    ''' </summary>
    Private Function Locked(State As Integer) As String
        If State = 0 Then
            Return "LCK"
        ElseIf State = 1 Then
            Return "ERR"
        End If
        Return "???"
    End Function

    Private Sub LCU_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Left = X + 4
        Me.Top = Y + 4

        ' The position is applied before this check, so without LCU_P the labels keep their
        ' designer text.
        If IsNothing(LCU_P) Then
            Return
        End If

        ' "0.00" renders 4.987 as "4.99"; the ±15 V rails use "00.00", so 15.2 shows "15.20".
        Vltp5.Text = LCU_P.GetVoltp5.ToString("0.00") + "V"
        Vltm5.Text = LCU_P.GetVoltm5.ToString("0.00") + "V"
        Vltp15.Text = LCU_P.GetVoltp15.ToString("00.00") + "V"
        Vltm15.Text = LCU_P.GetVoltm15.ToString("00.00") + "V"
        TCXVlt.Text = LCU_P.GetTcxoVolt.ToString("0.00") + "V"
        TCXLck.Text = Locked(LCU_P.GetTcxoLock)
        TXSLck.Text = Locked(LCU_P.GetTxSynLock) + " Syn"
        TXOLck.Text = Locked(LCU_P.GetTxOscLock) + " Osc"
        RXSLck.Text = Locked(LCU_P.GetRxSynLock) + " Syn"
        RXOLck.Text = Locked(LCU_P.GetRxOscLock) + " Osc"
    End Sub

    Private Sub TCXLck_Click(sender As Object, e As EventArgs) Handles TCXLck.Click

    End Sub
End Class

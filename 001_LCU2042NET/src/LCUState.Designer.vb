<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LCUState
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblV = New System.Windows.Forms.GroupBox()
        Me.Vltm15 = New System.Windows.Forms.Label()
        Me.Vltp15 = New System.Windows.Forms.Label()
        Me.Vltm5 = New System.Windows.Forms.Label()
        Me.Vltp5 = New System.Windows.Forms.Label()
        Me.TCXVlt = New System.Windows.Forms.Label()
        Me.TCXLck = New System.Windows.Forms.Label()
        Me.lblRx = New System.Windows.Forms.GroupBox()
        Me.lblT = New System.Windows.Forms.GroupBox()
        Me.RXSLck = New System.Windows.Forms.Label()
        Me.RXOLck = New System.Windows.Forms.Label()
        Me.lblTx = New System.Windows.Forms.GroupBox()
        Me.TXOLck = New System.Windows.Forms.Label()
        Me.TXSLck = New System.Windows.Forms.Label()
        Me.lblV.SuspendLayout()
        Me.lblRx.SuspendLayout()
        Me.lblT.SuspendLayout()
        Me.lblTx.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblV
        '
        Me.lblV.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblV.Controls.Add(Me.Vltm15)
        Me.lblV.Controls.Add(Me.Vltp15)
        Me.lblV.Controls.Add(Me.Vltm5)
        Me.lblV.Controls.Add(Me.Vltp5)
        Me.lblV.Location = New System.Drawing.Point(5, 5)
        Me.lblV.Name = "lblV"
        Me.lblV.Size = New System.Drawing.Size(76, 99)
        Me.lblV.TabIndex = 0
        Me.lblV.TabStop = False
        Me.lblV.Text = "Voltages"
        '
        'Vltm15
        '
        Me.Vltm15.Location = New System.Drawing.Point(12, 81)
        Me.Vltm15.Name = "Vltm15"
        Me.Vltm15.Size = New System.Drawing.Size(55, 14)
        Me.Vltm15.TabIndex = 3
        Me.Vltm15.Text = "-15V"
        Me.Vltm15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Vltp15
        '
        Me.Vltp15.Location = New System.Drawing.Point(12, 63)
        Me.Vltp15.Name = "Vltp15"
        Me.Vltp15.Size = New System.Drawing.Size(55, 14)
        Me.Vltp15.TabIndex = 2
        Me.Vltp15.Text = "+15V"
        Me.Vltp15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Vltm5
        '
        Me.Vltm5.Location = New System.Drawing.Point(12, 32)
        Me.Vltm5.Name = "Vltm5"
        Me.Vltm5.Size = New System.Drawing.Size(55, 14)
        Me.Vltm5.TabIndex = 1
        Me.Vltm5.Text = "-5V"
        Me.Vltm5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Vltp5
        '
        Me.Vltp5.Location = New System.Drawing.Point(12, 14)
        Me.Vltp5.Name = "Vltp5"
        Me.Vltp5.Size = New System.Drawing.Size(55, 14)
        Me.Vltp5.TabIndex = 0
        Me.Vltp5.Text = "+5V"
        Me.Vltp5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TCXVlt
        '
        Me.TCXVlt.Location = New System.Drawing.Point(12, 14)
        Me.TCXVlt.Name = "TCXVlt"
        Me.TCXVlt.Size = New System.Drawing.Size(50, 14)
        Me.TCXVlt.TabIndex = 0
        Me.TCXVlt.Text = "+3V"
        Me.TCXVlt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TCXLck
        '
        Me.TCXLck.Location = New System.Drawing.Point(12, 32)
        Me.TCXLck.Name = "TCXLck"
        Me.TCXLck.Size = New System.Drawing.Size(50, 14)
        Me.TCXLck.TabIndex = 2
        Me.TCXLck.Text = "Lck"
        Me.TCXLck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRx
        '
        Me.lblRx.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblRx.Controls.Add(Me.RXOLck)
        Me.lblRx.Controls.Add(Me.RXSLck)
        Me.lblRx.Location = New System.Drawing.Point(156, 5)
        Me.lblRx.Name = "lblRx"
        Me.lblRx.Size = New System.Drawing.Size(80, 50)
        Me.lblRx.TabIndex = 5
        Me.lblRx.TabStop = False
        Me.lblRx.Text = "RX Osc."
        '
        'lblT
        '
        Me.lblT.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblT.Controls.Add(Me.TCXLck)
        Me.lblT.Controls.Add(Me.TCXVlt)
        Me.lblT.Location = New System.Drawing.Point(85, 5)
        Me.lblT.Name = "lblT"
        Me.lblT.Size = New System.Drawing.Size(67, 52)
        Me.lblT.TabIndex = 4
        Me.lblT.TabStop = False
        Me.lblT.Text = "TCXO"
        '
        'RXSLck
        '
        Me.RXSLck.Location = New System.Drawing.Point(12, 14)
        Me.RXSLck.Name = "RXSLck"
        Me.RXSLck.Size = New System.Drawing.Size(50, 14)
        Me.RXSLck.TabIndex = 3
        Me.RXSLck.Text = "Lck"
        Me.RXSLck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RXOLck
        '
        Me.RXOLck.Location = New System.Drawing.Point(12, 32)
        Me.RXOLck.Name = "RXOLck"
        Me.RXOLck.Size = New System.Drawing.Size(50, 14)
        Me.RXOLck.TabIndex = 4
        Me.RXOLck.Text = "Lck"
        Me.RXOLck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTx
        '
        Me.lblTx.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTx.Controls.Add(Me.TXOLck)
        Me.lblTx.Controls.Add(Me.TXSLck)
        Me.lblTx.Location = New System.Drawing.Point(156, 54)
        Me.lblTx.Name = "lblTx"
        Me.lblTx.Size = New System.Drawing.Size(80, 50)
        Me.lblTx.TabIndex = 6
        Me.lblTx.TabStop = False
        Me.lblTx.Text = "TX Osc."
        '
        'TXOLck
        '
        Me.TXOLck.Location = New System.Drawing.Point(12, 32)
        Me.TXOLck.Name = "TXOLck"
        Me.TXOLck.Size = New System.Drawing.Size(50, 14)
        Me.TXOLck.TabIndex = 4
        Me.TXOLck.Text = "Lck"
        Me.TXOLck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TXSLck
        '
        Me.TXSLck.Location = New System.Drawing.Point(12, 14)
        Me.TXSLck.Name = "TXSLck"
        Me.TXSLck.Size = New System.Drawing.Size(50, 14)
        Me.TXSLck.TabIndex = 3
        Me.TXSLck.Text = "Lck"
        Me.TXSLck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LCUState
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 106)
        Me.Controls.Add(Me.lblTx)
        Me.Controls.Add(Me.lblRx)
        Me.Controls.Add(Me.lblT)
        Me.Controls.Add(Me.lblV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "LCUState"
        Me.Text = "Status"
        Me.lblV.ResumeLayout(False)
        Me.lblRx.ResumeLayout(False)
        Me.lblT.ResumeLayout(False)
        Me.lblTx.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblV As GroupBox
    Friend WithEvents Vltm15 As Label
    Friend WithEvents Vltp15 As Label
    Friend WithEvents Vltm5 As Label
    Friend WithEvents Vltp5 As Label
    Friend WithEvents TCXVlt As Label
    Friend WithEvents TCXLck As Label
    Friend WithEvents lblRx As GroupBox
    Friend WithEvents lblT As GroupBox
    Friend WithEvents RXSLck As Label
    Friend WithEvents RXOLck As Label
    Friend WithEvents lblTx As GroupBox
    Friend WithEvents TXOLck As Label
    Friend WithEvents TXSLck As Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LCUConf
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.g1 = New System.Windows.Forms.GroupBox()
        Me.lTst = New System.Windows.Forms.Label()
        Me.bTst = New System.Windows.Forms.Button()
        Me.ComAdr = New System.Windows.Forms.NumericUpDown()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.ComPrt = New System.Windows.Forms.NumericUpDown()
        Me.ComNam = New System.Windows.Forms.Label()
        Me.g2 = New System.Windows.Forms.GroupBox()
        Me.TxEn = New System.Windows.Forms.CheckBox()
        Me.MouSel = New System.Windows.Forms.CheckBox()
        Me.g1.SuspendLayout()
        CType(Me.ComAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComPrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.g2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(123, 62)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(50, 20)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(179, 62)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(50, 20)
        Me.OK.TabIndex = 2
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'g1
        '
        Me.g1.Controls.Add(Me.lTst)
        Me.g1.Controls.Add(Me.bTst)
        Me.g1.Controls.Add(Me.ComAdr)
        Me.g1.Controls.Add(Me.lbl1)
        Me.g1.Controls.Add(Me.ComPrt)
        Me.g1.Controls.Add(Me.ComNam)
        Me.g1.Location = New System.Drawing.Point(6, 2)
        Me.g1.Name = "g1"
        Me.g1.Size = New System.Drawing.Size(111, 87)
        Me.g1.TabIndex = 15
        Me.g1.TabStop = False
        Me.g1.Text = "Communications"
        '
        'lTst
        '
        Me.lTst.Location = New System.Drawing.Point(43, 58)
        Me.lTst.Name = "lTst"
        Me.lTst.Size = New System.Drawing.Size(62, 20)
        Me.lTst.TabIndex = 19
        Me.lTst.Text = "ERROR"
        Me.lTst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bTst
        '
        Me.bTst.Location = New System.Drawing.Point(5, 58)
        Me.bTst.Name = "bTst"
        Me.bTst.Size = New System.Drawing.Size(36, 20)
        Me.bTst.TabIndex = 18
        Me.bTst.Text = "Test"
        Me.bTst.UseVisualStyleBackColor = True
        '
        'ComAdr
        '
        Me.ComAdr.Location = New System.Drawing.Point(63, 35)
        Me.ComAdr.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.ComAdr.Name = "ComAdr"
        Me.ComAdr.Size = New System.Drawing.Size(37, 20)
        Me.ComAdr.TabIndex = 17
        Me.ComAdr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(4, 35)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(55, 20)
        Me.lbl1.TabIndex = 16
        Me.lbl1.Text = "@ of unit"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComPrt
        '
        Me.ComPrt.Location = New System.Drawing.Point(63, 14)
        Me.ComPrt.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.ComPrt.Name = "ComPrt"
        Me.ComPrt.Size = New System.Drawing.Size(37, 20)
        Me.ComPrt.TabIndex = 14
        Me.ComPrt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ComNam
        '
        Me.ComNam.Location = New System.Drawing.Point(4, 13)
        Me.ComNam.Name = "ComNam"
        Me.ComNam.Size = New System.Drawing.Size(55, 20)
        Me.ComNam.TabIndex = 15
        Me.ComNam.Text = "/dev/ttyS"
        Me.ComNam.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'g2
        '
        Me.g2.Controls.Add(Me.TxEn)
        Me.g2.Location = New System.Drawing.Point(123, 2)
        Me.g2.Name = "g2"
        Me.g2.Size = New System.Drawing.Size(102, 36)
        Me.g2.TabIndex = 18
        Me.g2.TabStop = False
        Me.g2.Text = "Unit"
        '
        'TxEn
        '
        Me.TxEn.Location = New System.Drawing.Point(6, 16)
        Me.TxEn.Name = "TxEn"
        Me.TxEn.Size = New System.Drawing.Size(76, 16)
        Me.TxEn.TabIndex = 15
        Me.TxEn.Text = "TX Enable"
        Me.TxEn.UseVisualStyleBackColor = True
        '
        'MouSel
        '
        Me.MouSel.AutoSize = True
        Me.MouSel.Location = New System.Drawing.Point(123, 39)
        Me.MouSel.Name = "MouSel"
        Me.MouSel.Size = New System.Drawing.Size(114, 17)
        Me.MouSel.TabIndex = 17
        Me.MouSel.Text = "Mouse Digit Focus"
        Me.MouSel.UseVisualStyleBackColor = True
        '
        'LCUConf
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(232, 88)
        Me.Text = "Configuration"
        Me.ControlBox = False
        Me.Controls.Add(Me.MouSel)
        Me.Controls.Add(Me.g2)
        Me.Controls.Add(Me.g1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "LCUConf"
        Me.g1.ResumeLayout(False)
        CType(Me.ComAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComPrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.g2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents g1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComPrt As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComNam As System.Windows.Forms.Label
    Friend WithEvents ComAdr As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxEn As System.Windows.Forms.CheckBox
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents g2 As System.Windows.Forms.GroupBox
    Friend WithEvents MouSel As System.Windows.Forms.CheckBox
    Friend WithEvents lTst As System.Windows.Forms.Label
    Friend WithEvents bTst As System.Windows.Forms.Button
End Class

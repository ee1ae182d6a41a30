<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LCU2042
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LCU2042))
        Me.StsAtt = New System.Windows.Forms.CheckBox()
        Me.StsCom = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsBaud = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsSer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsRIF = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsRIn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsSep = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsTIF = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StsTIn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TrkRx = New System.Windows.Forms.TrackBar()
        Me.TrkTxI = New System.Windows.Forms.TrackBar()
        Me.TrkTxO = New System.Windows.Forms.TrackBar()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.Pad = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Mem0 = New System.Windows.Forms.Button()
        Me.Mem1 = New System.Windows.Forms.Button()
        Me.Mem2 = New System.Windows.Forms.Button()
        Me.Mem3 = New System.Windows.Forms.Button()
        Me.Mem4 = New System.Windows.Forms.Button()
        CType(Me.TrkRx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrkTxI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrkTxO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StsAtt
        '
        Me.StsAtt.AutoSize = True
        Me.StsAtt.Location = New System.Drawing.Point(480, 43)
        Me.StsAtt.Name = "StsAtt"
        Me.StsAtt.Size = New System.Drawing.Size(48, 17)
        Me.StsAtt.TabIndex = 9
        Me.StsAtt.Text = "ATN"
        Me.StsAtt.UseVisualStyleBackColor = True
        '
        'StsCom
        '
        Me.StsCom.AutoSize = False
        Me.StsCom.AutoToolTip = True
        Me.StsCom.BackColor = System.Drawing.SystemColors.ControlLight
        Me.StsCom.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StsCom.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.StsCom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsCom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsCom.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsCom.Name = "StsCom"
        Me.StsCom.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsCom.Size = New System.Drawing.Size(66, 19)
        Me.StsCom.Text = "COM1"
        Me.StsCom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsCom.ToolTipText = "Communication port - Click to config"
        '
        'StsBaud
        '
        Me.StsBaud.Name = "StsBaud"
        Me.StsBaud.Size = New System.Drawing.Size(0, 19)
        '
        'StsSer
        '
        Me.StsSer.AutoSize = True
        Me.StsSer.AutoToolTip = True
        Me.StsSer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.StsSer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsSer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsSer.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsSer.Name = "StsSer"
        Me.StsSer.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsSer.Size = New System.Drawing.Size(96, 19)
        Me.StsSer.Text = "__"
        Me.StsSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsSer.ToolTipText = "Serial number - Click to view status"
        '
        'StsRIF
        '
        Me.StsRIF.AutoSize = True
        Me.StsRIF.AutoToolTip = True
        Me.StsRIF.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StsRIF.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StsRIF.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.StsRIF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsRIF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsRIF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsRIF.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsRIF.Name = "StsRIF"
        Me.StsRIF.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsRIF.Size = New System.Drawing.Size(80, 19)
        Me.StsRIF.Text = "__"
        Me.StsRIF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsRIF.ToolTipText = "Downconverter IF Value - Click to Change"
        '
        'StsRIn
        '
        Me.StsRIn.AutoSize = True
        Me.StsRIn.AutoToolTip = True
        Me.StsRIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StsRIn.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StsRIn.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.StsRIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsRIn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsRIn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsRIn.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsRIn.Name = "StsRIn"
        Me.StsRIn.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsRIn.Size = New System.Drawing.Size(24, 19)
        Me.StsRIn.Text = "__"
        Me.StsRIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsRIn.ToolTipText = "Spectrum Inversion - Click to Change"
        '
        'StsSep
        '
        Me.StsSep.AutoSize = False
        Me.StsSep.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsSep.ForeColor = System.Drawing.Color.Red
        Me.StsSep.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsSep.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsSep.Name = "StsSep"
        Me.StsSep.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsSep.Size = New System.Drawing.Size(150, 19)
        Me.StsSep.Text = "Transmis is Enable"
        '
        'StsTIF
        '
        Me.StsTIF.AutoSize = True
        Me.StsTIF.AutoToolTip = True
        Me.StsTIF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StsTIF.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StsTIF.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.StsTIF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsTIF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsTIF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsTIF.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsTIF.Name = "StsTIF"
        Me.StsTIF.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsTIF.Size = New System.Drawing.Size(80, 19)
        Me.StsTIF.Text = "__"
        Me.StsTIF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsTIF.ToolTipText = "Upconverter IF Value - Click to Change"
        '
        'StsTIn
        '
        Me.StsTIn.AutoSize = True
        Me.StsTIn.AutoToolTip = True
        Me.StsTIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StsTIn.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StsTIn.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.StsTIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StsTIn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsTIn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StsTIn.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.StsTIn.Name = "StsTIn"
        Me.StsTIn.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.StsTIn.Size = New System.Drawing.Size(24, 19)
        Me.StsTIn.Text = "__"
        Me.StsTIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StsTIn.ToolTipText = "Spectrum Inversion - Click to Change"
        '
        'TrkRx
        '
        Me.TrkRx.AutoSize = False
        Me.TrkRx.Location = New System.Drawing.Point(0, 41)
        Me.TrkRx.Name = "TrkRx"
        Me.TrkRx.Size = New System.Drawing.Size(254, 20)
        Me.TrkRx.TabIndex = 1
        '
        'TrkTxI
        '
        Me.TrkTxI.AutoSize = False
        Me.TrkTxI.Location = New System.Drawing.Point(270, 41)
        Me.TrkTxI.Name = "TrkTxI"
        Me.TrkTxI.Size = New System.Drawing.Size(110, 20)
        Me.TrkTxI.TabIndex = 7
        '
        'TrkTxO
        '
        Me.TrkTxO.AutoSize = False
        Me.TrkTxO.Location = New System.Drawing.Point(372, 41)
        Me.TrkTxO.Name = "TrkTxO"
        Me.TrkTxO.Size = New System.Drawing.Size(110, 20)
        Me.TrkTxO.TabIndex = 8
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StsCom, Me.StsBaud, Me.StsSer, Me.StsRIF, Me.StsRIn, Me.StsSep, Me.StsTIF, Me.StsTIn, Me.Pad})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 62)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.ShowItemToolTips = True
        Me.StatusStrip.Size = New System.Drawing.Size(524, 24)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 11
        '
        'Pad
        '
        Me.Pad.Name = "Pad"
        Me.Pad.Size = New System.Drawing.Size(0, 19)
        '
        'Mem0
        '
        Me.Mem0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Mem0.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mem0.Location = New System.Drawing.Point(253, 1)
        Me.Mem0.Name = "Mem0"
        Me.Mem0.Size = New System.Drawing.Size(16, 12)
        Me.Mem0.TabIndex = 2
        Me.Mem0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Mem0.UseVisualStyleBackColor = False
        '
        'Mem1
        '
        Me.Mem1.BackColor = System.Drawing.Color.Green
        Me.Mem1.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mem1.Location = New System.Drawing.Point(253, 13)
        Me.Mem1.Name = "Mem1"
        Me.Mem1.Size = New System.Drawing.Size(16, 12)
        Me.Mem1.TabIndex = 3
        Me.Mem1.UseVisualStyleBackColor = False
        '
        'Mem2
        '
        Me.Mem2.BackColor = System.Drawing.Color.Green
        Me.Mem2.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mem2.Location = New System.Drawing.Point(253, 25)
        Me.Mem2.Name = "Mem2"
        Me.Mem2.Size = New System.Drawing.Size(16, 12)
        Me.Mem2.TabIndex = 4
        Me.Mem2.UseVisualStyleBackColor = False
        '
        'Mem3
        '
        Me.Mem3.BackColor = System.Drawing.Color.Green
        Me.Mem3.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mem3.Location = New System.Drawing.Point(253, 37)
        Me.Mem3.Name = "Mem3"
        Me.Mem3.Size = New System.Drawing.Size(16, 12)
        Me.Mem3.TabIndex = 5
        Me.Mem3.UseVisualStyleBackColor = False
        '
        'Mem4
        '
        Me.Mem4.BackColor = System.Drawing.Color.Green
        Me.Mem4.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mem4.Location = New System.Drawing.Point(253, 49)
        Me.Mem4.Name = "Mem4"
        Me.Mem4.Size = New System.Drawing.Size(16, 12)
        Me.Mem4.TabIndex = 6
        Me.Mem4.UseVisualStyleBackColor = False
        '
        'LCU2042
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 86)
        Me.Controls.Add(Me.Mem4)
        Me.Controls.Add(Me.Mem3)
        Me.Controls.Add(Me.Mem2)
        Me.Controls.Add(Me.Mem1)
        Me.Controls.Add(Me.Mem0)
        Me.Controls.Add(Me.StsAtt)
        Me.Controls.Add(Me.TrkTxO)
        Me.Controls.Add(Me.TrkTxI)
        Me.Controls.Add(Me.TrkRx)
        Me.Controls.Add(Me.StatusStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LCU2042"
        Me.Text = "LCU2042"
        CType(Me.TrkRx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrkTxI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrkTxO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TrkRx As System.Windows.Forms.TrackBar
    Friend WithEvents TrkTxI As System.Windows.Forms.TrackBar
    Friend WithEvents TrkTxO As System.Windows.Forms.TrackBar
    Friend WithEvents StsAtt As System.Windows.Forms.CheckBox
    Friend WithEvents StsCom As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsBaud As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsSer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsRIF As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsRIn As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsSep As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsTIF As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StsTIn As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Mem0 As System.Windows.Forms.Button
    Friend WithEvents Mem1 As System.Windows.Forms.Button
    Friend WithEvents Mem2 As System.Windows.Forms.Button
    Friend WithEvents Mem3 As System.Windows.Forms.Button
    Friend WithEvents Mem4 As System.Windows.Forms.Button
    Friend WithEvents Pad As System.Windows.Forms.ToolStripStatusLabel
End Class

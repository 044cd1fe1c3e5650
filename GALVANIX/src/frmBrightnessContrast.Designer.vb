<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrightnessContrast
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tb As System.Windows.Forms.TrackBar
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tb = New System.Windows.Forms.TrackBar
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblText = New System.Windows.Forms.Label
        Me.lblValue = New System.Windows.Forms.Label
        CType(Me.tb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tb
        '
        Me.tb.Location = New System.Drawing.Point(208, 48)
        Me.tb.Maximum = 100
        Me.tb.Minimum = -100
        Me.tb.Name = "tb"
        Me.tb.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tb.Size = New System.Drawing.Size(45, 184)
        Me.tb.TabIndex = 0
        Me.tb.TickFrequency = 15
        Me.tb.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.ForeColor = System.Drawing.Color.Blue
        Me.cmdCancel.Location = New System.Drawing.Point(150, 240)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(104, 24)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.ForeColor = System.Drawing.Color.Blue
        Me.cmdOK.Location = New System.Drawing.Point(38, 240)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(104, 24)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        '
        'lblText
        '
        Me.lblText.ForeColor = System.Drawing.Color.Navy
        Me.lblText.Location = New System.Drawing.Point(38, 16)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(152, 216)
        Me.lblText.TabIndex = 18
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(192, 8)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(72, 40)
        Me.lblValue.TabIndex = 19
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmBrightnessContrast
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 271)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBrightnessContrast"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.tb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdjustColors
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tbRed As System.Windows.Forms.TrackBar
    Friend WithEvents tbGreen As System.Windows.Forms.TrackBar
    Friend WithEvents tbBlue As System.Windows.Forms.TrackBar
    Friend WithEvents lblRed As System.Windows.Forms.Label
    Friend WithEvents lblBlue As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblGreen As System.Windows.Forms.Label
    Friend WithEvents chkLink As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbRed = New System.Windows.Forms.TrackBar
        Me.tbGreen = New System.Windows.Forms.TrackBar
        Me.tbBlue = New System.Windows.Forms.TrackBar
        Me.lblRed = New System.Windows.Forms.Label
        Me.lblBlue = New System.Windows.Forms.Label
        Me.lblGreen = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkLink = New System.Windows.Forms.CheckBox

        CType(Me.tbRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBlue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbRed
        '
        Me.tbRed.Location = New System.Drawing.Point(80, 16)
        Me.tbRed.Maximum = 255
        Me.tbRed.Minimum = -255
        Me.tbRed.Name = "tbRed"
        Me.tbRed.Size = New System.Drawing.Size(264, 45)
        Me.tbRed.TabIndex = 0
        Me.tbRed.TickFrequency = 25
        '
        'tbGreen
        '
        Me.tbGreen.Location = New System.Drawing.Point(80, 64)
        Me.tbGreen.Maximum = 255
        Me.tbGreen.Minimum = -255
        Me.tbGreen.Name = "tbGreen"
        Me.tbGreen.Size = New System.Drawing.Size(264, 45)
        Me.tbGreen.TabIndex = 1
        Me.tbGreen.TickFrequency = 25
        '
        'tbBlue
        '
        Me.tbBlue.Location = New System.Drawing.Point(80, 112)
        Me.tbBlue.Maximum = 255
        Me.tbBlue.Minimum = -255
        Me.tbBlue.Name = "tbBlue"
        Me.tbBlue.Size = New System.Drawing.Size(264, 45)
        Me.tbBlue.TabIndex = 2
        Me.tbBlue.TickFrequency = 25
        '
        'lblRed
        '
        Me.lblRed.ForeColor = System.Drawing.Color.Red
        Me.lblRed.Location = New System.Drawing.Point(8, 24)
        Me.lblRed.Name = "lblRed"
        Me.lblRed.Size = New System.Drawing.Size(32, 24)
        Me.lblRed.TabIndex = 3
        Me.lblRed.Text = "Red"
        Me.lblRed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBlue
        '
        Me.lblBlue.ForeColor = System.Drawing.Color.Blue
        Me.lblBlue.Location = New System.Drawing.Point(8, 128)
        Me.lblBlue.Name = "lblBlue"
        Me.lblBlue.Size = New System.Drawing.Size(32, 24)
        Me.lblBlue.TabIndex = 4
        Me.lblBlue.Text = "Blue"
        Me.lblBlue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGreen
        '
        Me.lblGreen.ForeColor = System.Drawing.Color.Green
        Me.lblGreen.Location = New System.Drawing.Point(8, 72)
        Me.lblGreen.Name = "lblGreen"
        Me.lblGreen.Size = New System.Drawing.Size(40, 24)
        Me.lblGreen.TabIndex = 5
        Me.lblGreen.Text = "Green"
        Me.lblGreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.ForeColor = System.Drawing.Color.Blue
        Me.cmdOK.Location = New System.Drawing.Point(72, 184)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(104, 24)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.ForeColor = System.Drawing.Color.Blue
        Me.cmdCancel.Location = New System.Drawing.Point(184, 184)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(104, 24)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'chkLink
        '
        Me.chkLink.Location = New System.Drawing.Point(124, 161)
        Me.chkLink.Name = "chkLink"
        Me.chkLink.Size = New System.Drawing.Size(112, 16)
        Me.chkLink.TabIndex = 17
        Me.chkLink.Text = "Link &Sliders"
        '
        'frmAdjustColors
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(360, 213)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkLink, Me.cmdCancel, Me.cmdOK, Me.lblGreen, Me.lblBlue, Me.lblRed, Me.tbBlue, Me.tbGreen, Me.tbRed})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdjustColors"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adjust Colors"
        CType(Me.tbRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBlue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

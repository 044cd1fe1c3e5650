<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Msg_Box
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_yes = New System.Windows.Forms.Button()
        Me.c_no = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(376, 80)
        Me.Label1.TabIndex = 3
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'c_yes
        '
        Me.c_yes.Location = New System.Drawing.Point(294, 104)
        Me.c_yes.Name = "c_yes"
        Me.c_yes.Size = New System.Drawing.Size(94, 28)
        Me.c_yes.TabIndex = 0
        '
        'c_no
        '
        Me.c_no.Location = New System.Drawing.Point(194, 104)
        Me.c_no.Name = "c_no"
        Me.c_no.Size = New System.Drawing.Size(94, 28)
        Me.c_no.TabIndex = 1
        Me.c_no.Text = "خير"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 104)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 28)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "انصراف"
        '
        'Msg_Box
        '
        Me.AcceptButton = Me.c_yes
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 144)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.c_no)
        Me.Controls.Add(Me.c_yes)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Msg_Box"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents c_yes As System.Windows.Forms.Button
    Public WithEvents c_no As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Show_Error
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.t_stack_trac = New System.Windows.Forms.TextBox()
        Me.t_message = New System.Windows.Forms.TextBox()
        Me.c_ok = New System.Windows.Forms.Button()
        Me.c_more = New System.Windows.Forms.Button()
        Me.c_quit = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        't_stack_trac
        '
        Me.t_stack_trac.BackColor = System.Drawing.Color.White
        Me.t_stack_trac.Location = New System.Drawing.Point(12, 136)
        Me.t_stack_trac.Multiline = True
        Me.t_stack_trac.Name = "t_stack_trac"
        Me.t_stack_trac.ReadOnly = True
        Me.t_stack_trac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_stack_trac.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.t_stack_trac.Size = New System.Drawing.Size(569, 282)
        Me.t_stack_trac.TabIndex = 4
        Me.t_stack_trac.Visible = False
        Me.t_stack_trac.WordWrap = False
        '
        't_message
        '
        Me.t_message.BackColor = System.Drawing.Color.White
        Me.t_message.Location = New System.Drawing.Point(12, 12)
        Me.t_message.Multiline = True
        Me.t_message.Name = "t_message"
        Me.t_message.ReadOnly = True
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(569, 83)
        Me.t_message.TabIndex = 3
        '
        'c_ok
        '
        Me.c_ok.Location = New System.Drawing.Point(495, 101)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(86, 24)
        Me.c_ok.TabIndex = 0
        Me.c_ok.Text = "OK"
        Me.c_ok.UseCompatibleTextRendering = True
        Me.c_ok.UseVisualStyleBackColor = True
        '
        'c_more
        '
        Me.c_more.Location = New System.Drawing.Point(403, 101)
        Me.c_more.Name = "c_more"
        Me.c_more.Size = New System.Drawing.Size(86, 24)
        Me.c_more.TabIndex = 1
        Me.c_more.Text = "بیشتر بدانید"
        Me.c_more.UseCompatibleTextRendering = True
        Me.c_more.UseVisualStyleBackColor = True
        '
        'c_quit
        '
        Me.c_quit.Location = New System.Drawing.Point(12, 101)
        Me.c_quit.Name = "c_quit"
        Me.c_quit.Size = New System.Drawing.Size(106, 24)
        Me.c_quit.TabIndex = 2
        Me.c_quit.Text = "خروج از برنامه"
        Me.c_quit.UseCompatibleTextRendering = True
        Me.c_quit.UseVisualStyleBackColor = True
        '
        'Frm_Show_Error
        '
        Me.AcceptButton = Me.c_ok
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(593, 131)
        Me.Controls.Add(Me.c_quit)
        Me.Controls.Add(Me.c_more)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.t_message)
        Me.Controls.Add(Me.t_stack_trac)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "Frm_Show_Error"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "خطا"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents t_stack_trac As System.Windows.Forms.TextBox
    Friend WithEvents t_message As System.Windows.Forms.TextBox
    Friend WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents c_more As System.Windows.Forms.Button
    Friend WithEvents c_quit As System.Windows.Forms.Button
End Class

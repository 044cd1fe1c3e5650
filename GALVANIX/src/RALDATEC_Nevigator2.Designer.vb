<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RALDATEC_Nevigator2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.cmd_First = New System.Windows.Forms.ToolStripButton
        Me.cmd_Previous = New System.Windows.Forms.ToolStripButton
        Me.t_Position = New System.Windows.Forms.ToolStripTextBox
        Me.t_of = New System.Windows.Forms.ToolStripLabel
        Me.t_countItem = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmd_Next = New System.Windows.Forms.ToolStripButton
        Me.cmd_Last = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmd_max = New System.Windows.Forms.ToolStripButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmd_First, Me.cmd_Previous, Me.t_Position, Me.t_of, Me.t_countItem, Me.ToolStripSeparator2, Me.cmd_Next, Me.cmd_Last, Me.ToolStripSeparator1, Me.cmd_max})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(403, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cmd_First
        '
        Me.cmd_First.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_First.Image = Global.GALVANIX.My.Resources.Resources.DataContainer_MoveFirsHS
        Me.cmd_First.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_First.Name = "cmd_First"
        Me.cmd_First.Size = New System.Drawing.Size(23, 22)
        Me.cmd_First.Text = "اولين"
        Me.cmd_First.ToolTipText = "اولين"
        '
        'cmd_Previous
        '
        Me.cmd_Previous.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_Previous.Image = Global.GALVANIX.My.Resources.Resources.DataContainer_MovePreviousHS
        Me.cmd_Previous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_Previous.Name = "cmd_Previous"
        Me.cmd_Previous.Size = New System.Drawing.Size(23, 22)
        Me.cmd_Previous.Text = "قبلي"
        '
        't_Position
        '
        Me.t_Position.Name = "t_Position"
        Me.t_Position.Size = New System.Drawing.Size(60, 25)
        Me.t_Position.Text = "0"
        '
        't_of
        '
        Me.t_of.Name = "t_of"
        Me.t_of.Size = New System.Drawing.Size(16, 22)
        Me.t_of.Text = "of"
        '
        't_countItem
        '
        Me.t_countItem.Name = "t_countItem"
        Me.t_countItem.Size = New System.Drawing.Size(21, 22)
        Me.t_countItem.Text = "{0}"
        Me.t_countItem.ToolTipText = "تعداد ركورد"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'cmd_Next
        '
        Me.cmd_Next.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_Next.Image = Global.GALVANIX.My.Resources.Resources.DataContainer_MoveNextHS
        Me.cmd_Next.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_Next.Name = "cmd_Next"
        Me.cmd_Next.Size = New System.Drawing.Size(23, 22)
        Me.cmd_Next.Text = "بعدي"
        '
        'cmd_Last
        '
        Me.cmd_Last.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_Last.Image = Global.GALVANIX.My.Resources.Resources.DataContainer_MoveLastHS
        Me.cmd_Last.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_Last.Name = "cmd_Last"
        Me.cmd_Last.Size = New System.Drawing.Size(23, 22)
        Me.cmd_Last.Text = "آخرين"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'cmd_max
        '
        Me.cmd_max.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_max.Image = Global.GALVANIX.My.Resources.Resources.DataContainer_NewRecordHS
        Me.cmd_max.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_max.Name = "cmd_max"
        Me.cmd_max.Size = New System.Drawing.Size(23, 22)
        Me.cmd_max.Text = "ركورد جديد"
        Me.cmd_max.ToolTipText = "ركورد جديد"
        Me.cmd_max.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Connect"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(84, 28)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "value"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RALDATEC_Nevigator2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "RALDATEC_Nevigator2"
        Me.Size = New System.Drawing.Size(403, 58)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents t_of As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Public WithEvents cmd_First As System.Windows.Forms.ToolStripButton
    Public WithEvents cmd_Previous As System.Windows.Forms.ToolStripButton
    Public WithEvents t_Position As System.Windows.Forms.ToolStripTextBox
    Public WithEvents t_countItem As System.Windows.Forms.ToolStripLabel
    Public WithEvents cmd_Next As System.Windows.Forms.ToolStripButton
    Public WithEvents cmd_Last As System.Windows.Forms.ToolStripButton
    Public WithEvents cmd_max As System.Windows.Forms.ToolStripButton
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button

End Class

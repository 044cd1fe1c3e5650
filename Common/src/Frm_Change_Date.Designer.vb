<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Change_Date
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Change_Date))
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox
        Me.c_exit = New System.Windows.Forms.Button
        Me.c_run = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.MaskedTextBox1.Location = New System.Drawing.Point(88, 12)
        Me.MaskedTextBox1.Mask = "9999/99/99"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(76, 23)
        Me.MaskedTextBox1.TabIndex = 0
        '
        'c_exit
        '
        Me.c_exit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_exit.Image = CType(resources.GetObject("c_exit.Image"), System.Drawing.Image)
        Me.c_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_exit.Location = New System.Drawing.Point(12, 66)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_exit.Size = New System.Drawing.Size(99, 33)
        Me.c_exit.TabIndex = 5
        Me.c_exit.Text = "خــروج"
        Me.c_exit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_exit.UseVisualStyleBackColor = True
        '
        'c_run
        '
        Me.c_run.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_run.Image = CType(resources.GetObject("c_run.Image"), System.Drawing.Image)
        Me.c_run.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_run.Location = New System.Drawing.Point(136, 66)
        Me.c_run.Name = "c_run"
        Me.c_run.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_run.Size = New System.Drawing.Size(99, 33)
        Me.c_run.TabIndex = 4
        Me.c_run.Text = "تاييــــد"
        Me.c_run.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_run.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(-77, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(400, 1)
        Me.Label5.TabIndex = 15
        '
        'Frm_Change_Date
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(247, 111)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.c_exit)
        Me.Controls.Add(Me.c_run)
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Change_Date"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تفيير تاريخ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents c_exit As System.Windows.Forms.Button
    Friend WithEvents c_run As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class

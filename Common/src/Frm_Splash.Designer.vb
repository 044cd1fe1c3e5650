<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Splash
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.l_auther = New System.Windows.Forms.Label
        Me.l_txt = New System.Windows.Forms.Label
        Me.l_Ver = New System.Windows.Forms.Label
        Me.Copyright = New System.Windows.Forms.Label
        Me.l_title = New System.Windows.Forms.Label
        Me.p1 = New System.Windows.Forms.ProgressBar
        Me.l_progress = New System.Windows.Forms.Label
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.l_progress)
        Me.KryptonPanel.Controls.Add(Me.l_auther)
        Me.KryptonPanel.Controls.Add(Me.l_txt)
        Me.KryptonPanel.Controls.Add(Me.l_Ver)
        Me.KryptonPanel.Controls.Add(Me.Copyright)
        Me.KryptonPanel.Controls.Add(Me.l_title)
        Me.KryptonPanel.Controls.Add(Me.p1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(505, 268)
        Me.KryptonPanel.TabIndex = 0
        '
        'l_auther
        '
        Me.l_auther.BackColor = System.Drawing.Color.Transparent
        Me.l_auther.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_auther.Location = New System.Drawing.Point(77, 228)
        Me.l_auther.Name = "l_auther"
        Me.l_auther.Size = New System.Drawing.Size(358, 28)
        Me.l_auther.TabIndex = 12
        Me.l_auther.Text = "support@vendor.example"
        Me.l_auther.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l_txt
        '
        Me.l_txt.BackColor = System.Drawing.Color.Transparent
        Me.l_txt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_txt.Location = New System.Drawing.Point(77, 141)
        Me.l_txt.Name = "l_txt"
        Me.l_txt.Size = New System.Drawing.Size(358, 25)
        Me.l_txt.TabIndex = 9
        Me.l_txt.Text = "---"
        Me.l_txt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'l_Ver
        '
        Me.l_Ver.BackColor = System.Drawing.Color.Transparent
        Me.l_Ver.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_Ver.Location = New System.Drawing.Point(77, 66)
        Me.l_Ver.Name = "l_Ver"
        Me.l_Ver.Size = New System.Drawing.Size(358, 28)
        Me.l_Ver.TabIndex = 11
        Me.l_Ver.Text = "--"
        Me.l_Ver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Copyright
        '
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Copyright.Location = New System.Drawing.Point(78, 110)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(358, 31)
        Me.Copyright.TabIndex = 8
        Me.Copyright.Text = " ... درحال بارگذاری"
        Me.Copyright.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'l_title
        '
        Me.l_title.BackColor = System.Drawing.Color.Transparent
        Me.l_title.Font = New System.Drawing.Font("B Titr", 12.0!, System.Drawing.FontStyle.Bold)
        Me.l_title.Location = New System.Drawing.Point(77, 24)
        Me.l_title.Name = "l_title"
        Me.l_title.Size = New System.Drawing.Size(358, 35)
        Me.l_title.TabIndex = 7
        Me.l_title.Text = "----"
        Me.l_title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'p1
        '
        Me.p1.Location = New System.Drawing.Point(77, 175)
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(358, 23)
        Me.p1.TabIndex = 10
        '
        'l_progress
        '
        Me.l_progress.BackColor = System.Drawing.Color.Transparent
        Me.l_progress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_progress.Location = New System.Drawing.Point(77, 200)
        Me.l_progress.Name = "l_progress"
        Me.l_progress.Size = New System.Drawing.Size(358, 21)
        Me.l_progress.TabIndex = 13
        Me.l_progress.Text = "---"
        Me.l_progress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frm_Splash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(505, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.KryptonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Splash"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents l_txt As System.Windows.Forms.Label
    Public WithEvents l_Ver As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Public WithEvents l_title As System.Windows.Forms.Label
    Public WithEvents p1 As System.Windows.Forms.ProgressBar
    Public WithEvents l_auther As System.Windows.Forms.Label
    Public WithEvents l_progress As System.Windows.Forms.Label
End Class

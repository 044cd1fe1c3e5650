<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Login
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Login))
        Me.l_top = New System.Windows.Forms.Label()
        Me.l_bott = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'l_top
        '
        Me.l_top.BackColor = System.Drawing.Color.SteelBlue
        Me.l_top.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.l_top.Dock = System.Windows.Forms.DockStyle.Top
        Me.l_top.Font = New System.Drawing.Font("B Titr", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_top.ForeColor = System.Drawing.Color.White
        Me.l_top.Location = New System.Drawing.Point(0, 0)
        Me.l_top.Name = "l_top"
        Me.l_top.Size = New System.Drawing.Size(763, 73)
        Me.l_top.TabIndex = 2
        Me.l_top.Tag = "onvan"
        Me.l_top.Text = "مركز آموزشي نمونه"
        Me.l_top.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.l_top.UseCompatibleTextRendering = True
        '
        'l_bott
        '
        Me.l_bott.BackColor = System.Drawing.Color.SteelBlue
        Me.l_bott.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.l_bott.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.l_bott.Font = New System.Drawing.Font("B Yekan", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_bott.Location = New System.Drawing.Point(0, 360)
        Me.l_bott.Name = "l_bott"
        Me.l_bott.Size = New System.Drawing.Size(763, 71)
        Me.l_bott.TabIndex = 3
        Me.l_bott.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 73)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(763, 287)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'Frm_Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 431)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.l_bott)
        Me.Controls.Add(Me.l_top)
        Me.Name = "Frm_Login"
        Me.Text = "Frm_Login"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents l_top As System.Windows.Forms.Label
    Friend WithEvents l_bott As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class

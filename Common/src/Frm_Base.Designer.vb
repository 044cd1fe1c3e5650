<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Base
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Base))
        Me.Lbl_Header = New System.Windows.Forms.Label
        Me.Btn_Minimize = New System.Windows.Forms.Button
        Me.Btn_Maximize = New System.Windows.Forms.Button
        Me.Btn_Close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Lbl_Header
        '
        Me.Lbl_Header.BackColor = System.Drawing.Color.SteelBlue
        Me.Lbl_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lbl_Header.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Lbl_Header.ForeColor = System.Drawing.Color.White
        Me.Lbl_Header.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lbl_Header.Location = New System.Drawing.Point(0, 0)
        Me.Lbl_Header.Name = "Lbl_Header"
        Me.Lbl_Header.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_Header.Size = New System.Drawing.Size(658, 31)
        Me.Lbl_Header.TabIndex = 3
        Me.Lbl_Header.Text = "امانت اموال"
        Me.Lbl_Header.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Btn_Minimize
        '
        Me.Btn_Minimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Minimize.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Minimize.BackgroundImage = CType(resources.GetObject("Btn_Minimize.BackgroundImage"), System.Drawing.Image)
        Me.Btn_Minimize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_Minimize.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Minimize.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Btn_Minimize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Minimize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Btn_Minimize.Location = New System.Drawing.Point(584, 4)
        Me.Btn_Minimize.Name = "Btn_Minimize"
        Me.Btn_Minimize.Size = New System.Drawing.Size(23, 23)
        Me.Btn_Minimize.TabIndex = 10
        Me.Btn_Minimize.TabStop = False
        Me.Btn_Minimize.UseVisualStyleBackColor = False
        Me.Btn_Minimize.Visible = False
        '
        'Btn_Maximize
        '
        Me.Btn_Maximize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Maximize.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Maximize.BackgroundImage = CType(resources.GetObject("Btn_Maximize.BackgroundImage"), System.Drawing.Image)
        Me.Btn_Maximize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_Maximize.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Maximize.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Btn_Maximize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Maximize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Btn_Maximize.Location = New System.Drawing.Point(608, 4)
        Me.Btn_Maximize.Name = "Btn_Maximize"
        Me.Btn_Maximize.Size = New System.Drawing.Size(23, 23)
        Me.Btn_Maximize.TabIndex = 9
        Me.Btn_Maximize.TabStop = False
        Me.Btn_Maximize.UseVisualStyleBackColor = False
        Me.Btn_Maximize.Visible = False
        '
        'Btn_Close
        '
        Me.Btn_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Close.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Close.BackgroundImage = CType(resources.GetObject("Btn_Close.BackgroundImage"), System.Drawing.Image)
        Me.Btn_Close.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Close.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Btn_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Btn_Close.Location = New System.Drawing.Point(632, 4)
        Me.Btn_Close.Name = "Btn_Close"
        Me.Btn_Close.Size = New System.Drawing.Size(23, 23)
        Me.Btn_Close.TabIndex = 8
        Me.Btn_Close.TabStop = False
        Me.Btn_Close.UseVisualStyleBackColor = False
        '
        'Frm_Base
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightBlue
        Me.ClientSize = New System.Drawing.Size(658, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_Minimize)
        Me.Controls.Add(Me.Btn_Maximize)
        Me.Controls.Add(Me.Btn_Close)
        Me.Controls.Add(Me.Lbl_Header)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Base"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Lbl_Header As System.Windows.Forms.Label
    Friend WithEvents Btn_Close As System.Windows.Forms.Button
    Friend WithEvents Btn_Maximize As System.Windows.Forms.Button
    Friend WithEvents Btn_Minimize As System.Windows.Forms.Button
End Class

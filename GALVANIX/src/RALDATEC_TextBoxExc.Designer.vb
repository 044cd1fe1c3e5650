<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RALDATEC_TextBoxExc
    Inherits RALDATEC_TextBox


    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Dgv = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToDeleteRows = False
        Me.Dgv.AllowUserToResizeRows = False
        Me.Dgv.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Dgv.ColumnHeadersHeight = 25
        Me.Dgv.Location = New System.Drawing.Point(3, 65)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Dgv.RowHeadersVisible = False
        Me.Dgv.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv.Size = New System.Drawing.Size(269, 144)
        Me.Dgv.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ButtonCustom3
        Me.Dgv.StateCommon.HeaderColumn.Content.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Dgv.TabIndex = 1
        Me.Dgv.TabStop = False
        Me.Dgv.Visible = False
        '
        'RALDATEC_TextBoxExc
        '
        Me.Controls.Add(Me.Dgv)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Size = New System.Drawing.Size(285, 23)
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents Dgv As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Private WithEvents Bs As New BindingSource
End Class

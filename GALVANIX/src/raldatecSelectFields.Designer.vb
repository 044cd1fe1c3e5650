<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class raldatecSelectFields
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(raldatecSelectFields))
        Me._pnlAction = New System.Windows.Forms.Panel
        Me._lblAction = New System.Windows.Forms.Label
        Me._CboAction = New System.Windows.Forms.ComboBox
        Me._pnllistbox = New System.Windows.Forms.Panel
        Me._Listbox = New System.Windows.Forms.ListBox
        Me._pnlFields = New System.Windows.Forms.Panel
        Me._btnRemove = New System.Windows.Forms.Button
        Me._lblField = New System.Windows.Forms.Label
        Me._btnAdd = New System.Windows.Forms.Button
        Me._cboField = New System.Windows.Forms.ComboBox
        Me._pnlCondition = New System.Windows.Forms.Panel
        Me._cboCondition = New System.Windows.Forms.ComboBox
        Me._txtCondition = New System.Windows.Forms.TextBox
        Me._lblCondition = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._pnlAction.SuspendLayout()
        Me._pnllistbox.SuspendLayout()
        Me._pnlFields.SuspendLayout()
        Me._pnlCondition.SuspendLayout()
        Me.SuspendLayout()
        '
        '_pnlAction
        '
        Me._pnlAction.Controls.Add(Me._lblAction)
        Me._pnlAction.Controls.Add(Me._CboAction)
        Me._pnlAction.Dock = System.Windows.Forms.DockStyle.Top
        Me._pnlAction.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._pnlAction.Location = New System.Drawing.Point(0, 0)
        Me._pnlAction.Name = "_pnlAction"
        Me._pnlAction.Size = New System.Drawing.Size(277, 24)
        Me._pnlAction.TabIndex = 0
        '
        '_lblAction
        '
        Me._lblAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._lblAction.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._lblAction.Location = New System.Drawing.Point(224, 0)
        Me._lblAction.Name = "_lblAction"
        Me._lblAction.Size = New System.Drawing.Size(52, 23)
        Me._lblAction.TabIndex = 0
        Me._lblAction.Text = "عملیات"
        Me._lblAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_CboAction
        '
        Me._CboAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CboAction.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._CboAction.FormattingEnabled = True
        Me._CboAction.Location = New System.Drawing.Point(55, 2)
        Me._CboAction.Name = "_CboAction"
        Me._CboAction.Size = New System.Drawing.Size(169, 22)
        Me._CboAction.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me._CboAction, "عملیات و نوع عمل مورد نظر را انتخاب کنید")
        '
        '_pnllistbox
        '
        Me._pnllistbox.Controls.Add(Me._Listbox)
        Me._pnllistbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me._pnllistbox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._pnllistbox.Location = New System.Drawing.Point(0, 70)
        Me._pnllistbox.Name = "_pnllistbox"
        Me._pnllistbox.Size = New System.Drawing.Size(277, 67)
        Me._pnllistbox.TabIndex = 1
        '
        '_Listbox
        '
        Me._Listbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me._Listbox.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._Listbox.FormattingEnabled = True
        Me._Listbox.IntegralHeight = False
        Me._Listbox.ItemHeight = 14
        Me._Listbox.Location = New System.Drawing.Point(0, 0)
        Me._Listbox.Name = "_Listbox"
        Me._Listbox.Size = New System.Drawing.Size(277, 67)
        Me._Listbox.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me._Listbox, "لیست آیتم  های انتخابی")
        '
        '_pnlFields
        '
        Me._pnlFields.Controls.Add(Me._btnRemove)
        Me._pnlFields.Controls.Add(Me._lblField)
        Me._pnlFields.Controls.Add(Me._btnAdd)
        Me._pnlFields.Controls.Add(Me._cboField)
        Me._pnlFields.Dock = System.Windows.Forms.DockStyle.Top
        Me._pnlFields.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._pnlFields.Location = New System.Drawing.Point(0, 24)
        Me._pnlFields.Name = "_pnlFields"
        Me._pnlFields.Size = New System.Drawing.Size(277, 22)
        Me._pnlFields.TabIndex = 1
        '
        '_btnRemove
        '
        Me._btnRemove.BackgroundImage = CType(resources.GetObject("_btnRemove.BackgroundImage"), System.Drawing.Image)
        Me._btnRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._btnRemove.FlatAppearance.BorderSize = 0
        Me._btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._btnRemove.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._btnRemove.Location = New System.Drawing.Point(3, 1)
        Me._btnRemove.Name = "_btnRemove"
        Me._btnRemove.Size = New System.Drawing.Size(22, 20)
        Me._btnRemove.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me._btnRemove, "حذف کردن از لیست")
        Me._btnRemove.UseVisualStyleBackColor = True
        '
        '_lblField
        '
        Me._lblField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._lblField.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._lblField.Location = New System.Drawing.Point(224, -1)
        Me._lblField.Name = "_lblField"
        Me._lblField.Size = New System.Drawing.Size(52, 23)
        Me._lblField.TabIndex = 0
        Me._lblField.Text = "فیلد"
        Me._lblField.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_btnAdd
        '
        Me._btnAdd.BackgroundImage = CType(resources.GetObject("_btnAdd.BackgroundImage"), System.Drawing.Image)
        Me._btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me._btnAdd.FlatAppearance.BorderSize = 0
        Me._btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._btnAdd.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._btnAdd.Location = New System.Drawing.Point(29, 1)
        Me._btnAdd.Name = "_btnAdd"
        Me._btnAdd.Size = New System.Drawing.Size(22, 20)
        Me._btnAdd.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me._btnAdd, "اضافه کردن به لیست")
        Me._btnAdd.UseVisualStyleBackColor = True
        '
        '_cboField
        '
        Me._cboField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cboField.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._cboField.FormattingEnabled = True
        Me._cboField.Location = New System.Drawing.Point(55, 0)
        Me._cboField.Name = "_cboField"
        Me._cboField.Size = New System.Drawing.Size(169, 22)
        Me._cboField.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me._cboField, "فیلد مورد نظر را انتخاب کنید")
        '
        '_pnlCondition
        '
        Me._pnlCondition.Controls.Add(Me._cboCondition)
        Me._pnlCondition.Controls.Add(Me._txtCondition)
        Me._pnlCondition.Controls.Add(Me._lblCondition)
        Me._pnlCondition.Dock = System.Windows.Forms.DockStyle.Top
        Me._pnlCondition.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._pnlCondition.Location = New System.Drawing.Point(0, 46)
        Me._pnlCondition.Name = "_pnlCondition"
        Me._pnlCondition.Size = New System.Drawing.Size(277, 24)
        Me._pnlCondition.TabIndex = 2
        Me._pnlCondition.Visible = False
        '
        '_cboCondition
        '
        Me._cboCondition.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cboCondition.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._cboCondition.FormattingEnabled = True
        Me._cboCondition.Location = New System.Drawing.Point(108, 1)
        Me._cboCondition.Name = "_cboCondition"
        Me._cboCondition.Size = New System.Drawing.Size(115, 22)
        Me._cboCondition.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me._cboCondition, "شرط مورد نظر را انتخاب کنید")
        '
        '_txtCondition
        '
        Me._txtCondition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._txtCondition.Location = New System.Drawing.Point(3, 2)
        Me._txtCondition.Name = "_txtCondition"
        Me._txtCondition.Size = New System.Drawing.Size(99, 22)
        Me._txtCondition.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me._txtCondition, "مقدار متناسب با شرط را وارد کنید")
        '
        '_lblCondition
        '
        Me._lblCondition.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._lblCondition.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me._lblCondition.Location = New System.Drawing.Point(224, 0)
        Me._lblCondition.Name = "_lblCondition"
        Me._lblCondition.Size = New System.Drawing.Size(52, 23)
        Me._lblCondition.TabIndex = 0
        Me._lblCondition.Text = "شرط"
        Me._lblCondition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'raldatecSelectFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me._pnllistbox)
        Me.Controls.Add(Me._pnlCondition)
        Me.Controls.Add(Me._pnlFields)
        Me.Controls.Add(Me._pnlAction)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "raldatecSelectFields"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(277, 137)
        Me._pnlAction.ResumeLayout(False)
        Me._pnllistbox.ResumeLayout(False)
        Me._pnlFields.ResumeLayout(False)
        Me._pnlCondition.ResumeLayout(False)
        Me._pnlCondition.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _pnlAction As System.Windows.Forms.Panel
    Friend WithEvents _pnllistbox As System.Windows.Forms.Panel
    Friend WithEvents _pnlFields As System.Windows.Forms.Panel
    Friend WithEvents _CboAction As System.Windows.Forms.ComboBox
    Friend WithEvents _Listbox As System.Windows.Forms.ListBox
    Friend WithEvents _cboField As System.Windows.Forms.ComboBox
    Friend WithEvents _btnAdd As System.Windows.Forms.Button
    Friend WithEvents _lblAction As System.Windows.Forms.Label
    Friend WithEvents _lblField As System.Windows.Forms.Label
    Friend WithEvents _btnRemove As System.Windows.Forms.Button
    Friend WithEvents _pnlCondition As System.Windows.Forms.Panel
    Friend WithEvents _lblCondition As System.Windows.Forms.Label
    Friend WithEvents _txtCondition As System.Windows.Forms.TextBox
    Friend WithEvents _cboCondition As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class

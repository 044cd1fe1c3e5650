<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFilter))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lstColumns = New System.Windows.Forms.ListBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lstConditions = New System.Windows.Forms.ListBox
        Me.txtConditionString = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.btnNot = New System.Windows.Forms.Button
        Me.btnOr = New System.Windows.Forms.Button
        Me.btnAnd = New System.Windows.Forms.Button
        Me.btnCloseParantez = New System.Windows.Forms.Button
        Me.btnOpenParantez = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtData = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboOperator = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdbText = New System.Windows.Forms.RadioButton
        Me.rdbDate = New System.Windows.Forms.RadioButton
        Me.rdbNumber = New System.Windows.Forms.RadioButton
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstColumns)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SplitContainer1.Size = New System.Drawing.Size(596, 322)
        Me.SplitContainer1.SplitterDistance = 176
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 5
        '
        'lstColumns
        '
        Me.lstColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.IntegralHeight = False
        Me.lstColumns.Location = New System.Drawing.Point(0, 0)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(176, 322)
        Me.lstColumns.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lstConditions)
        Me.Panel2.Controls.Add(Me.txtConditionString)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 157)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(417, 165)
        Me.Panel2.TabIndex = 1
        '
        'lstConditions
        '
        Me.lstConditions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstConditions.FormattingEnabled = True
        Me.lstConditions.IntegralHeight = False
        Me.lstConditions.Location = New System.Drawing.Point(0, 0)
        Me.lstConditions.Name = "lstConditions"
        Me.lstConditions.Size = New System.Drawing.Size(417, 119)
        Me.lstConditions.TabIndex = 0
        '
        'txtConditionString
        '
        Me.txtConditionString.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtConditionString.Location = New System.Drawing.Point(0, 119)
        Me.txtConditionString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConditionString.Multiline = True
        Me.txtConditionString.Name = "txtConditionString"
        Me.txtConditionString.ReadOnly = True
        Me.txtConditionString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConditionString.Size = New System.Drawing.Size(417, 46)
        Me.txtConditionString.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(417, 157)
        Me.Panel1.TabIndex = 0
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.btnNot)
        Me.Panel7.Controls.Add(Me.btnOr)
        Me.Panel7.Controls.Add(Me.btnAnd)
        Me.Panel7.Controls.Add(Me.btnCloseParantez)
        Me.Panel7.Controls.Add(Me.btnOpenParantez)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 124)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(417, 31)
        Me.Panel7.TabIndex = 4
        '
        'btnNot
        '
        Me.btnNot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNot.Location = New System.Drawing.Point(180, 3)
        Me.btnNot.Name = "btnNot"
        Me.btnNot.Size = New System.Drawing.Size(41, 23)
        Me.btnNot.TabIndex = 4
        Me.btnNot.Text = "نقیض"
        Me.btnNot.UseVisualStyleBackColor = True
        '
        'btnOr
        '
        Me.btnOr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOr.Location = New System.Drawing.Point(227, 3)
        Me.btnOr.Name = "btnOr"
        Me.btnOr.Size = New System.Drawing.Size(35, 23)
        Me.btnOr.TabIndex = 3
        Me.btnOr.Text = "یا"
        Me.btnOr.UseVisualStyleBackColor = True
        '
        'btnAnd
        '
        Me.btnAnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnd.Location = New System.Drawing.Point(268, 3)
        Me.btnAnd.Name = "btnAnd"
        Me.btnAnd.Size = New System.Drawing.Size(35, 23)
        Me.btnAnd.TabIndex = 2
        Me.btnAnd.Text = "و"
        Me.btnAnd.UseVisualStyleBackColor = True
        '
        'btnCloseParantez
        '
        Me.btnCloseParantez.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseParantez.Location = New System.Drawing.Point(308, 3)
        Me.btnCloseParantez.Name = "btnCloseParantez"
        Me.btnCloseParantez.Size = New System.Drawing.Size(35, 23)
        Me.btnCloseParantez.TabIndex = 1
        Me.btnCloseParantez.Text = ")"
        Me.btnCloseParantez.UseVisualStyleBackColor = True
        '
        'btnOpenParantez
        '
        Me.btnOpenParantez.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenParantez.Location = New System.Drawing.Point(348, 3)
        Me.btnOpenParantez.Name = "btnOpenParantez"
        Me.btnOpenParantez.Size = New System.Drawing.Size(35, 23)
        Me.btnOpenParantez.TabIndex = 0
        Me.btnOpenParantez.Text = "("
        Me.btnOpenParantez.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.btnRemoveAll)
        Me.Panel6.Controls.Add(Me.btnRemove)
        Me.Panel6.Controls.Add(Me.btnAdd)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 93)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(417, 31)
        Me.Panel6.TabIndex = 3
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAll.Image = CType(resources.GetObject("btnRemoveAll.Image"), System.Drawing.Image)
        Me.btnRemoveAll.Location = New System.Drawing.Point(268, 3)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(35, 23)
        Me.btnRemoveAll.TabIndex = 2
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.Location = New System.Drawing.Point(308, 3)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(35, 23)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.Location = New System.Drawing.Point(348, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(35, 23)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.txtData)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 62)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(417, 31)
        Me.Panel5.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(348, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "مقدار :"
        '
        'txtData
        '
        Me.txtData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtData.Location = New System.Drawing.Point(156, 4)
        Me.txtData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(187, 21)
        Me.txtData.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.cboOperator)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 31)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(417, 31)
        Me.Panel4.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(348, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "عملگر :"
        '
        'cboOperator
        '
        Me.cboOperator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOperator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboOperator.FormattingEnabled = True
        Me.cboOperator.Location = New System.Drawing.Point(156, 3)
        Me.cboOperator.Name = "cboOperator"
        Me.cboOperator.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cboOperator.Size = New System.Drawing.Size(187, 21)
        Me.cboOperator.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.rdbText)
        Me.Panel3.Controls.Add(Me.rdbDate)
        Me.Panel3.Controls.Add(Me.rdbNumber)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(417, 31)
        Me.Panel3.TabIndex = 0
        '
        'rdbText
        '
        Me.rdbText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbText.AutoSize = True
        Me.rdbText.Checked = True
        Me.rdbText.Location = New System.Drawing.Point(338, 7)
        Me.rdbText.Name = "rdbText"
        Me.rdbText.Size = New System.Drawing.Size(43, 17)
        Me.rdbText.TabIndex = 0
        Me.rdbText.TabStop = True
        Me.rdbText.Text = "متن"
        Me.rdbText.UseVisualStyleBackColor = True
        '
        'rdbDate
        '
        Me.rdbDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbDate.AutoSize = True
        Me.rdbDate.Location = New System.Drawing.Point(281, 7)
        Me.rdbDate.Name = "rdbDate"
        Me.rdbDate.Size = New System.Drawing.Size(46, 17)
        Me.rdbDate.TabIndex = 1
        Me.rdbDate.Text = "تاریخ"
        Me.rdbDate.UseVisualStyleBackColor = True
        '
        'rdbNumber
        '
        Me.rdbNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbNumber.AutoSize = True
        Me.rdbNumber.Location = New System.Drawing.Point(227, 7)
        Me.rdbNumber.Name = "rdbNumber"
        Me.rdbNumber.Size = New System.Drawing.Size(43, 17)
        Me.rdbNumber.TabIndex = 2
        Me.rdbNumber.Text = "عدد"
        Me.rdbNumber.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cmdCancel)
        Me.Panel8.Controls.Add(Me.cmdOk)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(0, 322)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(596, 40)
        Me.Panel8.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(394, 6)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(92, 27)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "خروج"
        Me.cmdCancel.UseCompatibleTextRendering = True
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(492, 6)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(92, 27)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "تایید"
        Me.cmdOk.UseCompatibleTextRendering = True
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'FrmFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 362)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel8)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "FrmFilter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstColumns As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lstConditions As System.Windows.Forms.ListBox
    Friend WithEvents rdbText As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDate As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNumber As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnOr As System.Windows.Forms.Button
    Friend WithEvents btnAnd As System.Windows.Forms.Button
    Friend WithEvents btnCloseParantez As System.Windows.Forms.Button
    Friend WithEvents btnOpenParantez As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnNot As System.Windows.Forms.Button
    Friend WithEvents txtConditionString As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class

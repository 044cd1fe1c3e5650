Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Chap_Gozaresh
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.CR_VIEWER = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.SuspendLayout()
        '
        'CR_VIEWER
        '
        Me.CR_VIEWER.ActiveViewIndex = -1
        Me.CR_VIEWER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CR_VIEWER.DisplayGroupTree = False
        Me.CR_VIEWER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CR_VIEWER.Location = New System.Drawing.Point(0, 0)
        Me.CR_VIEWER.Name = "CR_VIEWER"
        Me.CR_VIEWER.SelectionFormula = ""
        Me.CR_VIEWER.Size = New System.Drawing.Size(593, 451)
        Me.CR_VIEWER.TabIndex = 0
        Me.CR_VIEWER.ViewTimeSelectionFormula = ""
        '
        'Frm_Chap_Gozaresh
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 451)
        Me.Controls.Add(Me.CR_VIEWER)
        Me.Name = "Frm_Chap_Gozaresh"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CR_VIEWER As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class

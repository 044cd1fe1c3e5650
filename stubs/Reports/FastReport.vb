' Stand-in for FastReport .NET (FastReport, .Design, .Data, .Utils, .Export.Email): only the types and members
' GALVANIX calls (ClsReportDesigner, FrmFastReportList, ClsTbSyFastReportsGrid).  The report engine is not
' rebuilt: a Report keeps its layout as text and the data registered with it; Show shows the enabled data
' sources in plain grids; Design opens a plain form editing the layout text, whose Save hands the report to
' the EnvironmentSettings.CustomSaveReport event.

Imports System.ComponentModel

Namespace FastReport

    Public Enum Language
        CSharp
        Vb
    End Enum

    Public Class PreviewSettings
        Public Property Icon As Icon
        Public Property ShowInTaskbar As Boolean
        Public Property Text As String = ""
    End Class

    Public Class ReportSettings
        Public Property DefaultLanguage As Language
        Public Property ShowPerformance As Boolean
    End Class

    ''' <summary>Settings of the designer and preview; the last one created is the one in force.</summary>
    Public Class EnvironmentSettings
        Inherits Component

        Friend Shared Current As EnvironmentSettings

        Public Sub New()
            Current = Me
        End Sub

        Public Property DesignerSettings As New Global.FastReport.Design.DesignerSettings
        Public Property EmailSettings As New Global.FastReport.Export.Email.EmailSettings
        Public Property PreviewSettings As New PreviewSettings
        Public Property ReportSettings As New ReportSettings
        Public Property UIStyle As Global.FastReport.Utils.UIStyle

        Public Event CustomSaveReport(sender As Object, e As Global.FastReport.Design.OpenSaveReportEventArgs)

        Friend Sub OnCustomSaveReport(report As Report)
            RaiseEvent CustomSaveReport(Me, New Global.FastReport.Design.OpenSaveReportEventArgs(report))
        End Sub
    End Class

    Public Class Report
        Inherits Component

        Friend Layout As String = ""
        Friend ReadOnly DataSources As New List(Of Global.FastReport.Data.DataSourceBase)

        Public Property FileName As String = ""

        ''' <summary>
        ''' Any text is kept unparsed as the layout, and Nothing is kept as an empty layout;
        ''' FastReport itself reads report XML here and throws on text it cannot load.
        ''' </summary>
        Public Shared Function FromString(s As String) As Report
            Return New Report With {.Layout = If(s, "")}
        End Function

        Public Sub LoadFromString(s As String)
            Layout = If(s, "")
        End Sub

        Public Function SaveToString() As String
            Return Layout
        End Function

        ''' <summary>Registers every table of the set under its own name (disabled until enabled).</summary>
        Public Sub RegisterData(data As DataSet, name As String)
            For Each t As DataTable In data.Tables
                DataSources.RemoveAll(Function(d) d.Name = t.TableName)
                DataSources.Add(New Global.FastReport.Data.DataSourceBase(t))
            Next
        End Sub

        Public Function GetDataSource(name As String) As Global.FastReport.Data.DataSourceBase
            Return DataSources.Find(Function(d) String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Shows the enabled data sources, one grid each.</summary>
        Public Sub Show(modal As Boolean)
            ' No report is prepared or rendered here: the window lists only the enabled tables as
            ' read-only grids, whereas FastReport runs the report and opens a preview of its
            ' pages.
            Dim f As New Form With {.Size = New Size(800, 600), .StartPosition = FormStartPosition.CenterScreen}
            Dim st = If(EnvironmentSettings.Current, New EnvironmentSettings).PreviewSettings
            f.Text = (st.Text & " " & FileName).Trim()
            f.ShowInTaskbar = st.ShowInTaskbar
            If st.Icon IsNot Nothing Then f.Icon = st.Icon
            Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
            For Each d In DataSources.Where(Function(x) x.Enabled)
                Dim p As New TabPage(d.Name)
                p.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = d.Table})
                tabs.TabPages.Add(p)
            Next
            f.Controls.Add(tabs)
            If modal Then
                f.ShowDialog()
                f.Dispose()
            Else
                f.Show()
            End If
        End Sub

        ''' <summary>Opens the plain designer on this report.</summary>
        Public Sub Design(modal As Boolean)
            Dim st = If(EnvironmentSettings.Current, New EnvironmentSettings).DesignerSettings
            ' The designer here is a text box over the layout with a single Save button, whereas
            ' FastReport opens its visual report designer.
            Dim f As New Form With {.Size = New Size(800, 600), .StartPosition = FormStartPosition.CenterScreen, .Text = FileName}
            f.ShowInTaskbar = st.ShowInTaskbar
            If st.Icon IsNot Nothing Then f.Icon = st.Icon
            Dim d As New Global.FastReport.Design.Designer With {.Dock = DockStyle.Fill, .Report = Me}
            If st.DefaultFont IsNot Nothing Then d.Font = st.DefaultFont
            f.Controls.Add(d)
            If modal Then
                f.ShowDialog()
                f.Dispose()
            Else
                f.Show()
            End If
        End Sub
    End Class

End Namespace

Namespace FastReport.Data

    Public Class DataSourceBase
        Friend Sub New(table As DataTable)
            Me.Table = table
        End Sub
        Friend ReadOnly Table As DataTable
        Public ReadOnly Property Name As String
            Get
                Return Table.TableName
            End Get
        End Property
        Public Property Enabled As Boolean
    End Class

End Namespace

Namespace FastReport.Utils

    Public Enum UIStyle
        Office2007Blue
    End Enum

End Namespace

Namespace FastReport.Export.Email

    Public Class EmailSettings
        Public Property Address As String = ""
        Public Property Host As String = ""
        Public Property MessageTemplate As String = ""
        Public Property Name As String = ""
        Public Property Password As String = ""
        Public Property UserName As String = ""
    End Class

End Namespace

Namespace FastReport.Design

    Public Class DesignerRestrictions
    End Class

    Public Class DesignerSettings
        Public Property DefaultFont As Font
        Public Property Icon As Icon
        Public Property Restrictions As New DesignerRestrictions
        Public Property ShowInTaskbar As Boolean
    End Class

    Public Class OpenSaveReportEventArgs
        Inherits EventArgs
        Public Sub New(report As Global.FastReport.Report)
            Me.Report = report
        End Sub
        Public ReadOnly Property Report As Global.FastReport.Report
    End Class

    ''' <summary>Edits the layout text of its report; Save keeps the text and hands the report to CustomSaveReport.</summary>
    Public Class Designer
        Inherits UserControl

        Private ReadOnly mText As New TextBox With {.Multiline = True, .AcceptsTab = True, .AcceptsReturn = True, .WordWrap = False, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private mReport As Global.FastReport.Report

        Public Sub New()
            Dim bar As New ToolStrip
            bar.Items.Add("Save", Nothing, Sub() Save())
            Controls.Add(mText)
            Controls.Add(bar)
        End Sub

        Public Property UIStyle As Global.FastReport.Utils.UIStyle

        Public Property Report As Global.FastReport.Report
            Get
                Return mReport
            End Get
            Set(value As Global.FastReport.Report)
                mReport = value
                mText.Text = If(value Is Nothing, "", value.Layout)
            End Set
        End Property

        Friend Sub Save()
            If mReport Is Nothing Then Return
            mReport.Layout = mText.Text
            If Global.FastReport.EnvironmentSettings.Current IsNot Nothing Then Global.FastReport.EnvironmentSettings.Current.OnCustomSaveReport(mReport)
        End Sub
    End Class

End Namespace

' Sets up the report designer. A shared FastReport environment holds designer, preview, email and
' report defaults and is built once per process. Each instance adds its own empty report and a
' designer window styled to match.
Imports FastReport
Imports FastReport.Utils
Imports FastReport.Design
Imports FastReport.Data

Public Class ClsReportDesigner

    Private fsDesigner As FastReport.Design.Designer
    Private Property fsReport As FastReport.Report
    Public Shared EnvironmentSettings1 As EnvironmentSettings

    Public Sub New()
        ' Passes no icon. Whichever InitEnviroment call runs first fixes the settings, so an icon
        ' given by any later call never takes effect.
        InitEnviroment(Nothing)

        fsReport = New FastReport.Report
        fsReport.FileName = "گزارش جدید"
        fsDesigner = New FastReport.Design.Designer

        fsDesigner.UIStyle = UIStyle.Office2007Blue
    End Sub
    Public Shared Sub InitEnviroment(ByVal icon As Icon)
        ' This guard makes setup run only once, because the shared field stays set for the rest of
        ' the process and every later call returns here.
        If Not EnvironmentSettings1 Is Nothing Then Exit Sub
        EnvironmentSettings1 = New EnvironmentSettings()
        Dim dsSettings As New FastReport.Design.DesignerSettings
        Dim emSettings As FastReport.Export.Email.EmailSettings
        Dim pvSettings As FastReport.PreviewSettings
        Dim rpSettings As FastReport.ReportSettings
        Dim dsRestrictions As New FastReport.Design.DesignerRestrictions
        emSettings = New FastReport.Export.Email.EmailSettings
        pvSettings = New FastReport.PreviewSettings
        rpSettings = New FastReport.ReportSettings
        With dsSettings
            .DefaultFont = New System.Drawing.Font("Arial", 10.0!)
            .Icon = icon
            .Restrictions = dsRestrictions
            .ShowInTaskbar = True
        End With
        EnvironmentSettings1.DesignerSettings = dsSettings
        With emSettings
            .Address = ""
            .Host = ""
            .MessageTemplate = ""
            .Name = ""
            .Password = ""
            .UserName = ""
        End With
        EnvironmentSettings1.EmailSettings = emSettings
        With pvSettings
            .Icon = icon
            .ShowInTaskbar = True
            .Text = "نمایش گزارش"
        End With
        EnvironmentSettings1.PreviewSettings = pvSettings
        With rpSettings
            ' New reports default to Visual Basic for their script code.
            .DefaultLanguage = FastReport.Language.Vb
            .ShowPerformance = True
        End With
        EnvironmentSettings1.ReportSettings = rpSettings
        ' This style applies to the whole environment, on top of the per-designer style set in the
        ' constructor.
        EnvironmentSettings1.UIStyle = UIStyle.Office2007Blue
    End Sub
End Class

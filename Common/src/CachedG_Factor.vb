' Wraps one Crystal Reports report for use by the engine's report cache. CachedG_Factor is a
' component acting as the cached report source, and G_Factor is the report itself, loaded from the
' resource G_Factor.rpt. When the engine needs a report, it calls CreateReport, which builds a
' fresh G_Factor and passes it this component's Site. The other ICachedReport members give fixed
' cache settings. G_Factor exposes the report's five sections and nineteen parameter fields as
' named properties that read them by position, so they stay correct only while the .rpt keeps the
' same order of sections and parameters.
Option Strict On
Option Explicit On

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.ComponentModel


''' <summary>
''' As a Component it can be placed on a designer surface; the attribute takes the toolbox icon
''' named report.bmp from the resources beside the ExportOptions type.
''' </summary>
<System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedG_Factor
    Inherits Component
    Implements ICachedReport

#Region " ICachedReport Implementation "

    ''' <summary>
    ''' Always reports True, and the setter discards whatever is assigned, so caching cannot be
    ''' switched off by setting this; a subclass must override the property instead.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Fixed at False; assignments are ignored, so only an override can change it.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Returns the timeout constant supplied with the Crystal cached-report support; assigned
    ''' values are dropped, so the timeout changes only through an override.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property

    ''' <summary>
    ''' Each call returns a new G_Factor instance, so the engine, not this method, decides when an
    ''' instance is reused from the cache.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As G_Factor = New G_Factor()
        ' Hands on this component's Site so the report sits in the same container and reaches the
        ' same services; when this component is not sited, Site is Nothing and the report is
        ' unsited too.
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        '
        ' The default is to let the Report Application Server handle all cache key
        ' generation.  If you want to include your own data in the cache key, supply
        ' it here.
        '
        Dim key As String = Nothing
        ' Nothing is returned whatever the request contains, so no data from the request is added
        ' to the key.
        Return key
    End Function

#End Region

End Class

''' <summary>
''' Typed report class: the base ReportClass loads the report definition named by ResourceName, and
''' the properties below give named access to parts of that definition.
''' </summary>
Public Class G_Factor
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The base class uses this name to find the report definition embedded in the assembly; the
    ''' setter ignores its value, so the name cannot be redirected at run time.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' Must match the embedded resource name exactly; renaming the .rpt without changing
            ' this string stops the report from loading.
            Return "G_Factor.rpt"
        End Get
        Set(ByVal value As String)
            '
            '  Do nothing
            '
        End Set
    End Property

#Region "Section Report Definition"
    ''' <summary>
    ''' Sections are read by position, not by name: Section1 is index 0 and Section5 is index 4. The
    ''' attributes hide these properties from the property grid and keep the designer from writing
    ''' them into generated code, because the values come from the loaded report and are not stored
    ''' here.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 3 exists only while the report has at least four sections; removing a section
            ' in the .rpt shifts every later index.
            Return MyBase.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(4)
        End Get
    End Property

#End Region

#Region "Property Fields"

    ''' <summary>
    ''' Parameters are also bound by position, from index 0 here to index 18 for Parameter_ted,
    ''' nineteen in all. Each property name is tied to a slot, not to the parameter's real name in
    ''' the report, so reordering parameters in the .rpt makes these properties return the wrong
    ''' fields.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_noe() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_name_sh() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_noe_sh() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_add_sh() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_tel_sh() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_modi_k_sh() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_tel_m_k_sh() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_sh_fish() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_date_fish() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_key() As CrystalDecisions.Shared.IParameterField
        Get
            ' Index 9 is the tenth parameter; the property names follow the report's order and are
            ' not checked against the parameter names.
            Return MyBase.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_modi_amel() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(10)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_fax() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(11)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_noe_f() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(12)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_sh_sabt() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(13)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_date_sabt() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(14)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ted_p() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(15)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_mahsol() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(16)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ser() As CrystalDecisions.Shared.IParameterField
        Get
            Return MyBase.DataDefinition.ParameterFields(17)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_ted() As CrystalDecisions.Shared.IParameterField
        Get
            ' Highest index used, 18; a parameter added at the end of the report needs a new
            ' property reading index 19, while one inserted earlier shifts every index after it.
            Return MyBase.DataDefinition.ParameterFields(18)
        End Get
    End Property

#End Region

End Class

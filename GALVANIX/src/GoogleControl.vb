Imports System.Globalization

''' <summary>
''' Shows a map page in a WebBrowser. The page is the string resource googlemap with its
''' placeholders %ZOOM%, %LAT%, %LNG% and %MAPTYPE% replaced by the control's values.
''' </summary>
Public Class GoogleControl
    Inherits UserControl

    Public Enum GoogleMapType
        ROADMAP
        SATELLITE
        HYBRID
        TERRAIN
    End Enum

    Friend WithEvents WebBrowser1 As WebBrowser
    Private _Html As String

    Public Sub New()
        Me.New(1, 0, 0, GoogleMapType.ROADMAP)
    End Sub

    Public Sub New(ByVal pZoom As Integer, ByVal pLat As Double, ByVal pLong As Double, ByVal pMapType As GoogleMapType)
        ' Lat and long are written with a point whatever the user's culture, as the page's script reads them.
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        _Html = My.Resources.googlemap.Replace("%ZOOM%", pZoom.ToString(inv)).Replace("%LAT%", pLat.ToString(inv)) _
            .Replace("%LNG%", pLong.ToString(inv)).Replace("%MAPTYPE%", pMapType.ToString())
        WebBrowser1 = New WebBrowser
        WebBrowser1.Dock = DockStyle.Fill
        WebBrowser1.ScriptErrorsSuppressed = True
        Me.Controls.Add(WebBrowser1)
        WebBrowser1.DocumentText = _Html
    End Sub

    ''' <summary>The map page shown.</summary>
    Public ReadOnly Property Html() As String
        Get
            Return _Html
        End Get
    End Property
End Class

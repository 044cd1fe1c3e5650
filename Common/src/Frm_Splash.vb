''' <summary>
''' The labels and progress bar are public so the caller can update them while loading.
''' </summary>
Public Class Frm_Splash
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
End Class

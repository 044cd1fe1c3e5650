' Holds a Farsi and an Arabi text and shows whichever one U_Languege selects by writing it to the
' base class's Values.Text. Each of the three property setters calls SetText, so changing either
' text or the language updates the shown text at once.
Imports System.ComponentModel, System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit


Public Class RALDATEC_Label

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Enum _Languege
        Farsi
        Arabi

    End Enum

    Dim _Farsi As String
    Dim _Arabi As String

    ''' <summary>
    ''' Defaults to Farsi, the enum's first member with value 0.
    ''' </summary>
    Dim _Lang As _Languege

    Public Property U_TextFarsi() As String
        Get
            Return _Farsi
        End Get
        Set(ByVal Value As String)
            _Farsi = Value
            SetText()
        End Set

    End Property
    Public Property U_TextArabi() As String
        Get
            Return _Arabi
        End Get
        Set(ByVal Value As String)
            _Arabi = Value
            SetText()
        End Set
    End Property
    Public Property U_Languege() As _Languege
        Get
            Return _Lang
        End Get
        Set(ByVal Value As _Languege)
            _Lang = Value


            SetText()
        End Set
    End Property

    ''' <summary>
    ''' Public so callers can reapply the selection. The text for the other language is kept but not
    ''' shown, and if the selected text was never set, Nothing is written.
    ''' </summary>
    Public Sub SetText()
        Select Case U_Languege

            Case _Languege.Farsi
                MyBase.Values.Text = U_TextFarsi

            Case _Languege.Arabi
                MyBase.Values.Text = U_TextArabi
        End Select
    End Sub
End Class

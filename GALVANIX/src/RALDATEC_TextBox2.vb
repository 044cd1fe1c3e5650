Imports GALVANIX.CLS_FUNCTIONS

Partial Public Class RALDATEC_TextBox2
    Inherits System.Windows.Forms.MaskedTextBox

#Region "Private Variables"
    ''' <summary>
    ''' Each field backs one U_ property of the same purpose, and each setter only stores its value,
    ''' with no password check, mask or event handling.
    ''' </summary>
    Private Noe_Text As Get_Noe
    Private _Text As String
    Private Tol_Adad As Integer
    Private Tol_Ashar As Integer
    Private Default_Value As Boolean
    Private _Leave_With_Enter As Boolean
    Private _Leave_With_Arrow As Boolean
    Private _Supress_Enter As Boolean

#End Region

#Region "Properties"


    Public Property U_Leave_With_Arrow() As Boolean
        Get
            Return _Leave_With_Arrow
        End Get
        Set(ByVal value As Boolean)
            _Leave_With_Arrow = value
        End Set
    End Property
    Public Property U_Supress_Enter() As Boolean
        Get
            Return _Supress_Enter
        End Get
        Set(ByVal value As Boolean)
            _Supress_Enter = value
        End Set
    End Property
    Public Property U_Leave_With_Enter() As Boolean
        Get
            Return _Leave_With_Enter
        End Get
        Set(ByVal value As Boolean)
            _Leave_With_Enter = value
        End Set
    End Property
    Public Property U_Insert_Default() As Boolean
        Get
            Return Default_Value
        End Get
        Set(ByVal value As Boolean)
            ' Only stores the flag. Unlike RALDATEC_TextBox, no default value is written.
            Default_Value = value

        End Set
    End Property
    Public Property U_Type_Text() As Get_Noe
        Get
            Return Noe_Text
        End Get
        Set(ByVal value As Get_Noe)
            ' Only stores the type and applies no mask, unlike the RALDATEC_TextBox setter.
            Noe_Text = value

        End Set
    End Property

    Public Property U_Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            ' Not on an enum is a bitwise complement, and converting it to Boolean gives False
            ' only when the complement is zero. So this test is False only for an underlying value
            ' with all bits set, e.g. -1, and passes for others such as 0.
            If Not U_Type_Text Then
                ' The text is copied only while U_Insert_Default is off.
                If Not U_Insert_Default Then
                    Me.Text = _Text
                End If
            End If
        End Set
    End Property

    Public Property U_Tol_Adad() As Integer
        Get
            Return Tol_Adad
        End Get
        Set(ByVal value As Integer)
            Tol_Adad = value

        End Set
    End Property

    Public Property U_Tol_Ashar() As Integer
        Get
            Return Tol_Ashar
        End Get
        Set(ByVal value As Integer)
            Tol_Ashar = value

        End Set
    End Property

    ''' <summary>
    ''' The constructor sets no defaults, so both lengths stay 0, every flag False and the type at
    ''' its zero value.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

    End Sub
#End Region

End Class

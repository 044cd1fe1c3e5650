' Stands in for the Krypton navigator and docking libraries (ComponentFactory.Krypton.Navigator,
' ComponentFactory.Krypton.Docking), written from what GALVANIX calls: a navigator is a tab control
' and each KryptonPage one of its tab pages.
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Namespace ComponentFactory.Krypton.Navigator

    Public Enum CloseButtonAction
        None
    End Enum
    Public Enum ButtonDisplay
        Hide
    End Enum

    ''' <summary>Navigator buttons: the tab control shows none, so these are kept values.</summary>
    Public Class NavigatorButton
        Public Property CloseButtonAction As CloseButtonAction
        Public Property CloseButtonDisplay As ButtonDisplay
        Public Property ContextButtonDisplay As ButtonDisplay
    End Class

    Public Class PalettePageState
        Public ReadOnly Property Tab As New PaletteContentState(Nothing)
    End Class

    Public Class KryptonPage
        Inherits TabPage
        Implements ISupportInitialize
        Public Property AutoHiddenSlideSize As Size
        Public Property Flags As Integer
        Public Property LastVisibleSet As Boolean
        Public Property ToolTipTitle As String
        Public Property UniqueName As String
        Public ReadOnly Property StateCommon As New PalettePageState
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Docking

    Public Class KryptonDockableNavigator
        Inherits TabControl
        Implements ISupportInitialize
        Public ReadOnly Property Button As New Navigator.NavigatorButton
        Public ReadOnly Property Pages As TabPageCollection
            Get
                Return TabPages
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

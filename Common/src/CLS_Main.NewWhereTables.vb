Partial Public Class CLS_Main

    ''' <summary>
    ''' The program's main window, set by the program's start; menu items open their forms over
    ''' it (Menu.Menu_Click).
    ''' </summary>
    Public Shared FrmMain As Form

    ''' <summary>
    ''' Tag prefix of the program's own menu items, its DLL name and extension: "Name|dll|".
    ''' Menu.CreateTag puts Ar_Menu(Index, 2), the class name of item Index, after it.
    ''' </summary>
    Public Shared MyApp As String
    Public Shared Ar_Menu(,) As String

    ''' <summary>
    ''' State of Menu.OnLeftRight: the first call collapses a header, the next restores it to the
    ''' size kept in _widthLeftRight.
    ''' </summary>
    Public Shared _Suppress As Supppress = Supppress.DontSupperess
    Public Shared _widthLeftRight As Integer

    ''' <summary>
    ''' One slot per table of Noe_NameTable, all empty ("") until Common.AddWhere4Tables fills the
    ''' first free one.
    ''' </summary>
    Public Shared _WhereTables() As STRU_WHERE_TABLE = NewWhereTables()

    Private Shared Function NewWhereTables() As STRU_WHERE_TABLE()
        Dim W([Enum].GetValues(GetType(Noe_NameTable)).Length - 1) As STRU_WHERE_TABLE
        For i As Integer = 0 To UBound(W)
            W(i).TableName = ""
        Next
        Return W
    End Function

    ''' <summary>
    ''' True when PValue is not empty and every character of it is in PAllowed, e.g.
    ''' IsNumeric("-12.5", "1234567890-. ") is True.
    ''' </summary>
    Public Shared Function IsNumeric(ByVal PValue As Object, ByVal PAllowed As String) As Boolean
        Dim S As String = PValue & ""
        If S = "" Then Return False
        For Each C As Char In S
            If PAllowed.IndexOf(C) < 0 Then Return False
        Next
        Return True
    End Function

    Private Declare Ansi Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

End Class

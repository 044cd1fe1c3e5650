''' <summary>
''' Plain value structure grouping server, database, credential, web service and file settings with
''' boolean flags; assigning it copies every field.
''' </summary>
Public Structure STRU_CONNECTION
    Dim server As String
    Dim database As String
    Dim user As String
    Dim password As String
    Dim WebService As String
    Dim WebServicePass As String
    Dim IntegratedSecurity As Boolean
    Dim Set_Login_SQL As Boolean
    Dim Access_File As String
    Dim Connect_SQL As Boolean
    Dim Connect_OLE As Boolean
    Dim OpenConnection As Boolean
End Structure

''' <summary>
''' Value structure of nine string fields, visible only within this assembly.
''' </summary>
Friend Structure STRU_LOCK
    Dim r As String
    Dim l As String
    Dim cn As String
    Dim cntr As String
    Dim x As String

    Dim p1 As String
    Dim p2 As String
    Dim p3 As String

    Dim p4 As String
End Structure

' Holds program-wide shared values: message-box answer strings, numeric bounds kept as strings, a
' focus delay in milliseconds, a lock record, a shared list, and a native cursor-loading import.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Module Module1
    Public Const MY_MSG_BOX_NO As String = "NO"
    Public Const MY_MSG_BOX_YES As String = "YES"
    Public Const MY_MSG_BOX_EXIT As String = "EXIT"
    ''' <summary>
    ''' This field is not a constant, so any code can reassign it.
    ''' </summary>
    Public MY_MSG_BOX_YES_NO As String
    Public Const __MIN_RESERV As String = "10000"
    Public Const __MAX_RESERV As String = "10020"
    Public Const __MAX_RESERV_REAL As String = "10009"
    Public Const M_HASH_VALUE As String = "<HASH_VALUE_PLACEHOLDER>"
    Public M_TREE_STRING As String
    Public Const M_DELAY_TO_FOCUS As Integer = 100 'millisecond
    Public REC_LOCK As STRU_LOCK
    Public Ar_C As New Collections.ArrayList
    ''' <summary>
    ''' Unicode marshals the filename as UTF-16 to match the wide-character entry point named by the
    ''' alias.
    ''' </summary>
    Public Declare Unicode Function LoadCursorFromFile Lib "user32.dll" Alias "LoadCursorFromFileW" _
   (ByVal filename As String) As IntPtr
End Module

' Holds one row of the TbSyFastReportsGrid table, which links a report's code, name, description
' and report text to a grid key, and moves it between memory and the database through CLS_Main. To
' load a row, a caller sets dcId and calls FillMyselfFromDB. To save, it sets Action and the
' fields and calls WriteMeToDb to insert, update or delete. The shared GetReportList returns the
' rows whose vcKey matches a LIKE pattern, so % and _ in the key act as wildcards.
Imports Common
Imports System.Data
Imports FastReport

Public Class ClsTbSyFastReportsGrid

#Region "Attribute"
    ''' <summary>
    ''' Chooses the branch in WriteMeToDb; a value other than Insert, Update or Delete makes that
    ''' method do nothing.
    ''' </summary>
    Private _dcAction As Action
    Private _dcId As Int64
    Private _vcKey As String 'گرید مورد نظر
    Private _vcCode As String
    Private _vcName As String
    Private _vcDesc As String
    Private _vcReport As String

    Public Property Action() As Action
        Get
            Return _dcAction
        End Get
        Set(ByVal value As Action)
            _dcAction = value
        End Set
    End Property
    Public Property dcId() As Int64
        Get
            Return _dcId
        End Get
        Set(ByVal value As Int64)
            _dcId = value
        End Set
    End Property
    Public Property vcKey() As String
        Get
            Return _vcKey
        End Get
        Set(ByVal value As String)
            _vcKey = value
        End Set
    End Property
    Public Property vcCode() As String
        Get
            Return _vcCode
        End Get
        Set(ByVal value As String)
            _vcCode = value
        End Set
    End Property
    Public Property vcName() As String
        Get
            Return _vcName
        End Get
        Set(ByVal value As String)
            _vcName = value
        End Set
    End Property
    Public Property vcDesc() As String
        Get
            Return _vcDesc
        End Get
        Set(ByVal value As String)
            _vcDesc = value
        End Set
    End Property
    Public Property vcReport() As String
        Get
            Return _vcReport
        End Get
        Set(ByVal value As String)
            _vcReport = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Shared by all instances; it also forms the stored procedure name, SP_TbSyFastReportsGrid.
    ''' </summary>
    Private Shared _TableName As String = "TbSyFastReportsGrid"
#Region "Constructors"
    Public Sub New()
    End Sub
#End Region


    ''' <summary>
    ''' Looks up the row whose dcid equals the current dcId. When none matches, dcId becomes -1 and
    ''' every string becomes empty, so a caller loading a new entry gets blank values.
    ''' </summary>
    Public Sub FillMyselfFromDB()
        Dim dt As DataTable = CLS_Main.Get_DataTable("select * from " & _TableName & " where dcid='" & dcId & "' ", False, Nothing, True)
        If dt.Rows.Count > 0 Then
            dcId = CType(dt.Rows(0)("dcid"), Int64)
            vcCode = CType(dt.Rows(0)("vcCode"), String)
            vcDesc = CType(dt.Rows(0)("vcDesc"), String)
            vcKey = CType(dt.Rows(0)("vcKey"), String)
            vcName = CType(dt.Rows(0)("vcName"), String)
            ' ToString turns a database null into an empty string, unlike the CType casts above.
            vcReport = dt.Rows(0)("vcReport").ToString
        Else
            dcId = -1
            vcCode = ""
            vcDesc = ""
            vcKey = ""
            vcName = ""
            vcReport = ""
        End If
    End Sub
    ''' <summary>
    ''' Sends only code, description, key and name plus the action; vcReport is not written here.
    ''' Insert and update go through the stored procedure, while delete runs a plain statement.
    ''' </summary>
    Public Function WriteMeToDb() As Boolean
        ' Clears parameters queued earlier, before this call adds its own.
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        Select Case Action
            Case Action.Insert
                CLS_Main.Fill_Store_Procedure(0, "action", "insert")
                ' Insert sends an empty dcId, because the row does not exist yet.
                CLS_Main.Fill_Store_Procedure(0, "dcId", "")
                CLS_Main.Fill_Store_Procedure(0, "vcCode", vcCode)
                CLS_Main.Fill_Store_Procedure(0, "vcDesc", vcDesc)
                CLS_Main.Fill_Store_Procedure(0, "vcKey", vcKey)
                CLS_Main.Fill_Store_Procedure(0, "vcName", vcName)
                CLS_Main.Fill_Store_Procedure_Auto(New TextBox, _TableName, "SP_" & _TableName, True, True, Nothing)
            Case Action.Update
                CLS_Main.Fill_Store_Procedure(0, "action", "update")
                CLS_Main.Fill_Store_Procedure(0, "dcId", dcId)
                CLS_Main.Fill_Store_Procedure(0, "vcCode", vcCode)
                CLS_Main.Fill_Store_Procedure(0, "vcDesc", vcDesc)
                CLS_Main.Fill_Store_Procedure(0, "vcKey", vcKey)
                CLS_Main.Fill_Store_Procedure(0, "vcName", vcName)
                ' The update passes a select for the same dcId along with the parameters.
                CLS_Main.Fill_Store_Procedure_Auto(New TextBox, _TableName, "SP_" & _TableName, True, True, " select * from " & _TableName & " where dcId='" & dcId & "'")
            Case Action.Delete
                ' Delete bypasses the stored procedure and removes the row by dcid.
                CLS_Main.Run_Sql("delete " & _TableName & " where dcid='" & dcId & "'", True, True)
        End Select
    End Function

    Public Shared Function GetReportList(ByVal vcKey As String) As DataTable
        Dim SqlLine As String
        ' Doubling single quotes lets a key containing an apostrophe stay inside the string
        ' literal.
        SqlLine = "select * from " & _TableName & " g    where g.vcKey like '" & Replace(vcKey, "'", "''") & "'"
        Return CLS_Main.Get_DataTable(SqlLine, False, Nothing, True)
    End Function


End Class

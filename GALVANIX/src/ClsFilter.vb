' Builds filter conditions as text from a field, a data type, an operator and a value, and gives
' lookup tables for choosing operators and grid columns. GetOperatorsDataTable lists the operators
' that suit a data type. AddConditionPart turns one choice into a row of a table made by
' CreateConditionTableEmpty. That row holds both an expression and a display title.
' CreateConditionString then joins those rows in order into one condition string. Connectives and
' parentheses are added as rows of their own, so the caller decides their order.
Imports System.Windows.Forms

Public Class ClsFilter
    ''' <summary>
    ''' The integer values are stored in the dcDataType column of condition rows, so renumbering
    ''' breaks tables that have already been built.
    ''' </summary>
    Enum enuDataTypes
        cstNumber = 1
        cstDate = 2
        cstString = 3
    End Enum

    ''' <summary>
    ''' Values 8 to 12 are connectives and grouping marks rather than comparisons.
    ''' IsSinglePartOperation treats them that way, and they produce a row with no field or value.
    ''' </summary>
    Enum enuOperators
        cstEqual = 1
        cstNotEqual = 2
        cstLessThan = 3
        cstLargerThan = 4
        cstLike = 5
        cstStartWith = 6
        cstEndWith = 7
        cstAnd = 8
        cstOr = 9
        cstOpenParantez = 10
        cstCloseParantez = 11
        cstNot = 12
    End Enum

    ''' <summary>
    ''' Returns one row per allowed operator, holding the enum id, the sign and the display title.
    ''' Numbers and dates get the same four comparisons, and strings get equality plus three pattern
    ''' matches. Any other value gives an empty table that still has its columns.
    ''' </summary>
    Public Shared Function GetOperatorsDataTable(ByVal cstDataType As ClsFilter.enuDataTypes) As DataTable
        Dim dt As DataTable = New DataTable()
        dt.Columns.Add("dcId", GetType(Integer))
        dt.Columns.Add("vcCode")
        dt.Columns.Add("vcName")

        Select Case cstDataType
            Case ClsFilter.enuDataTypes.cstNumber
                AddOperatorRow(dt, ClsFilter.enuOperators.cstEqual)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstNotEqual)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstLargerThan)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstLessThan)

            Case ClsFilter.enuDataTypes.cstDate
                AddOperatorRow(dt, ClsFilter.enuOperators.cstEqual)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstNotEqual)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstLargerThan)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstLessThan)

            Case ClsFilter.enuDataTypes.cstString
                AddOperatorRow(dt, ClsFilter.enuOperators.cstEqual)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstNotEqual)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstLike)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstStartWith)
                AddOperatorRow(dt, ClsFilter.enuOperators.cstEndWith)
        End Select

        Return dt
    End Function

    ''' <summary>
    ''' The sign and title are looked up through the two shared functions, so the list always
    ''' matches what CreateCondition will emit.
    ''' </summary>
    Private Shared Sub AddOperatorRow(ByVal dt As DataTable, ByVal cstOperator As ClsFilter.enuOperators)
        Dim inId As Integer = CType(cstOperator, Integer)
        Dim dr As DataRow
        Dim vcCode As String = GetOperatorSign(cstOperator)
        Dim vcName As String = GetOperatorTitle(cstOperator)

        dr = dt.NewRow()
        ' Lower-case column names still resolve, because DataRow lookup by name is
        ' case-insensitive when only one column matches.
        dr("dcid") = inId
        dr("vccode") = vcCode
        dr("vcname") = vcName

        dt.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' The sign is the text placed between field and value in the expression. The three pattern
    ''' operators share "Like" and differ only in where CreateCondition puts the % wildcards.
    ''' Unknown values give an empty string.
    ''' </summary>
    Public Shared Function GetOperatorSign(ByVal cstType As ClsFilter.enuOperators) As String
        Select Case cstType
            Case ClsFilter.enuOperators.cstEqual : Return "="
            Case ClsFilter.enuOperators.cstNotEqual : Return "<>"
            ' Both comparisons include equality: cstLessThan gives "<=" and cstLargerThan gives
            ' ">=".
            Case ClsFilter.enuOperators.cstLessThan : Return "<="
            Case ClsFilter.enuOperators.cstLargerThan : Return ">="

            Case ClsFilter.enuOperators.cstLike : Return "Like"
            Case ClsFilter.enuOperators.cstStartWith : Return "Like"
            Case ClsFilter.enuOperators.cstEndWith : Return "Like"

            Case ClsFilter.enuOperators.cstAnd : Return "And"
            Case ClsFilter.enuOperators.cstOr : Return "Or"
            Case ClsFilter.enuOperators.cstOpenParantez : Return "("
            Case ClsFilter.enuOperators.cstCloseParantez : Return ")"
            Case ClsFilter.enuOperators.cstNot : Return "Not"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Gives the user-facing label for each operator, used in GetOperatorsDataTable and in the
    ''' vcTitle of condition rows. Unknown values give an empty string.
    ''' </summary>
    Public Shared Function GetOperatorTitle(ByVal cstType As ClsFilter.enuOperators) As String
        Select Case cstType
            Case ClsFilter.enuOperators.cstEqual : Return "مساوی باشد با"
            Case ClsFilter.enuOperators.cstNotEqual : Return "نامساوی باشد با"
            Case ClsFilter.enuOperators.cstLessThan : Return "کمترباشداز"
            Case ClsFilter.enuOperators.cstLargerThan : Return "بزرگترباشداز"

            Case ClsFilter.enuOperators.cstLike : Return "درمتن باشد"
            Case ClsFilter.enuOperators.cstStartWith : Return "شروع شود با"
            Case ClsFilter.enuOperators.cstEndWith : Return "پایان یابد با"

            Case ClsFilter.enuOperators.cstAnd : Return "و"
            Case ClsFilter.enuOperators.cstOr : Return "یا"
            Case ClsFilter.enuOperators.cstOpenParantez : Return ")"
            Case ClsFilter.enuOperators.cstCloseParantez : Return "("
            Case ClsFilter.enuOperators.cstNot : Return "نقیض"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' True for operators that stand alone in the condition, with no field or value.
    ''' </summary>
    Private Shared Function IsSinglePartOperation(ByVal cstOperation As ClsFilter.enuOperators) As Boolean
        Select Case cstOperation
            Case ClsFilter.enuOperators.cstAnd, ClsFilter.enuOperators.cstOr, ClsFilter.enuOperators.cstOpenParantez, ClsFilter.enuOperators.cstCloseParantez, ClsFilter.enuOperators.cstNot
                Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Appends one condition row to the table. The expression and the title are both worked out
    ''' from the same inputs. For standalone operators, the field and value are ignored apart from
    ''' being stored in vcData.
    ''' </summary>
    Public Shared Sub AddConditionPart(ByVal dt As DataTable, ByVal vcFieldName As String, ByVal vcFieldCaption As String, ByVal cstDataType As ClsFilter.enuDataTypes, ByVal cstOperator As ClsFilter.enuOperators, ByVal vcData As String)
        If dt Is Nothing Then dt = CreateConditionTableEmpty()

        Dim dr As DataRow = dt.NewRow()
        dr("dcDataType") = CType(cstDataType, Integer)
        dr("dcOperation") = CType(cstOperator, Integer)
        dr("vcData") = vcData
        dr("vcCondition") = CreateCondition(vcFieldName, cstDataType, cstOperator, vcData)
        dr("vcTitle") = CreateConditionTitle(vcFieldCaption, cstDataType, cstOperator, vcData)
        dt.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Single quotes in the value are doubled before quoting. Example: field Name, cstStartWith and
    ''' data O'Ne give Name Like 'O''Ne%'.
    ''' </summary>
    Private Shared Function CreateCondition(ByVal vcFieldName As String, ByVal cstDataType As ClsFilter.enuDataTypes, ByVal cstOperator As ClsFilter.enuOperators, ByVal vcData As String) As String

        Dim vcCondition As String = ""
        Dim vcSafeData As String = Replace(vcData, "'", "''")

        If IsSinglePartOperation(cstOperator) Then
            vcCondition = GetOperatorSign(cstOperator)

        ElseIf cstDataType = ClsFilter.enuDataTypes.cstDate Then
            vcCondition = vcFieldName & " " & GetOperatorSign(cstOperator) & " " & "'" & vcSafeData & "'"

        ElseIf cstDataType = ClsFilter.enuDataTypes.cstNumber Then
            ' Numbers are not quoted. Val reads only the leading numeric part, so "12abc" becomes
            ' 12 and an empty string becomes 0. The invariant culture keeps "." as the decimal
            ' point, so 3.5 stays "3.5" in every locale.
            vcCondition = vcFieldName & " " & GetOperatorSign(cstOperator) & " " & Val(vcData).ToString(System.Globalization.CultureInfo.InvariantCulture)

        Else
            ' cstLike wraps the value in % on both sides, cstStartWith adds % only at the end and
            ' cstEndWith only at the start. Equal and NotEqual compare the quoted text exactly.
            If cstOperator = ClsFilter.enuOperators.cstLike Then
                vcCondition = vcFieldName & " " & GetOperatorSign(cstOperator) & " " & "'%" & vcSafeData & "%'"
            ElseIf cstOperator = ClsFilter.enuOperators.cstStartWith Then
                vcCondition = vcFieldName & " " & GetOperatorSign(cstOperator) & " " & "'" & vcSafeData & "%'"
            ElseIf cstOperator = ClsFilter.enuOperators.cstEndWith Then
                vcCondition = vcFieldName & " " & GetOperatorSign(cstOperator) & " " & "'%" & vcSafeData & "'"
            Else
                vcCondition = vcFieldName & " " & GetOperatorSign(cstOperator) & " " & "'" & vcSafeData & "'"
            End If
        End If

        Return vcCondition
    End Function

    ''' <summary>
    ''' The title puts the caption and the raw value in braces around the operator label, for
    ''' example {Name}label {abc}, with no space before the label.
    ''' </summary>
    Private Shared Function CreateConditionTitle(ByVal vcFieldCaption As String, ByVal cstDataType As ClsFilter.enuDataTypes, ByVal cstOperator As ClsFilter.enuOperators, ByVal vcData As String) As String

        Dim vcTitle As String = ""

        If IsSinglePartOperation(cstOperator) Then
            vcTitle = GetOperatorTitle(cstOperator)
        Else
            vcTitle = "{" & vcFieldCaption & "}" & GetOperatorTitle(cstOperator) & " " & "{" & vcData & "}"
        End If

        Return vcTitle
    End Function

    ''' <summary>
    ''' The column layout that AddConditionPart and CreateConditionString expect. The ids are stored
    ''' into Double columns, so the enum integers are widened when they are assigned.
    ''' </summary>
    Public Shared Function CreateConditionTableEmpty() As DataTable
        Dim Data As DataTable = New DataTable
        Data.Columns.Add("dcDataType", GetType(Double))
        Data.Columns.Add("dcOperation", GetType(Double))
        Data.Columns.Add("bNot", GetType(Boolean))
        Data.Columns.Add("vcData", GetType(String))
        Data.Columns.Add("vcCondition", GetType(String))
        Data.Columns.Add("vcTitle", GetType(String))

        Return Data
    End Function

    ''' <summary>
    ''' Joins every row's vcCondition in row order, with one space between them. Rows Price &gt;=
    ''' 10, And, Name Like 'a%' give "Price &gt;= 10 And Name Like 'a%'". A Nothing table or one
    ''' with no rows gives an empty string.
    ''' </summary>
    Public Shared Function CreateConditionString(ByVal dt As DataTable) As String
        Dim vcCondition As String = ""

        If Not dt Is Nothing Then
            For i As Integer = 0 To dt.Rows.Count - 1
                If vcCondition.Length > 0 Then vcCondition = vcCondition & " "
                vcCondition = vcCondition + dt.Rows(i)("vcCondition")
            Next
        End If

        Return vcCondition
    End Function

    ''' <summary>
    ''' Lists each column of the grid's Dgv by name and header text, as a source for choosing the
    ''' field and caption passed to AddConditionPart.
    ''' </summary>
    Public Shared Function GetGridColumnsTable(ByVal dgrMaster As MyDataGrid)
        Dim dt As DataTable = New DataTable()
        dt.Columns.Add("vcColName")
        dt.Columns.Add("vcColCaption")

        Dim clmn As DataGridViewColumn
        For Each clmn In dgrMaster.Dgv.Columns
            Dim dr As DataRow = dt.NewRow
            dr("vcColName") = clmn.Name
            dr("vcColCaption") = clmn.HeaderText

            dt.Rows.Add(dr)
        Next

        ' Marks the added rows as unchanged, so the returned table reports no pending changes.
        dt.AcceptChanges()

        Dim ds As DataSet = New DataSet()
        ds.Tables.Add(dt)
        Return dt
    End Function

End Class

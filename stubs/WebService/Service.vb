' Stands in for the SOAP web service behind Common.WebReference.WS_DRAVADEX_DEH: the methods the program
' calls, each running its SQL on the SQL Server stand-in through System.Data.SqlClient, and the
' unwrapping of the WDS request pieces (CLS_Main.WDS.CreateP_All) that carry the SQL text and the key.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml

Public Module Service

    ''' <summary>Runs method with the call's arguments; type is set to what the client reads back.
    ''' Failing SQL gives what the program's own direct path gives (-1, "", an empty table, False);
    ''' GetDataSet and Update_T_CODING answer with a fault, which the program's callers catch.</summary>
    Public Function Invoke(method As String, c As XmlElement, ByRef type As Type) As Object
        Select Case method
            Case "Login"
                type = GetType(String)
                Return If({"pCode", "pUser", "pPassword"}.All(Function(n) UnPad(Unwrap(Arg(c, n))) = Cfg("key")), "OK", "NO")
            Case "Run_Sql"
                type = GetType(Integer)
                Return Sql(Unwrap(Arg(c, "SQL_Excute")), Function(cmd) cmd.ExecuteNonQuery(), -1)
            Case "Get_return_Sql"
                type = GetType(Object)
                Dim v = Sql(Unwrap(Arg(c, "SQL")), Function(cmd) cmd.ExecuteScalar(), "")
                If Arg(c, "Convert2String") = "1" OrElse v Is Nothing Then Return If(v Is Nothing, "", v.ToString())
                Return If(IsDBNull(v), Nothing, v)
            Case "Get_DataTable"
                type = GetType(DataTable)
                Return Sql(Unwrap(Arg(c, "sql")), Function(cmd) Fill(cmd, New DataTable("Table")), New DataTable("Table"))
            Case "Update_T_CODING_FieldByID", "Update_T_CODING2_FieldByID"
                type = GetType(Boolean)
                Dim table = If(method.Contains("CODING2"), "T_CODING2", "T_CODING")
                Return Sql($"update {table} set [{Arg(c, "pField").Replace("]", "]]")}] = @p where id = @id",
                           Function(cmd)
                               cmd.Parameters.AddWithValue("@p", If(Arg(c, "pNewValue"), DBNull.Value))
                               cmd.Parameters.AddWithValue("@id", Arg(c, "pID"))
                               Return cmd.ExecuteNonQuery() >= 0
                           End Function, False)
            Case "Run_Sql_Store_Procedure", "Run_Sql_Store_Procedure_End"
                type = GetType(Boolean)
                Dim f As Object() = Arg(c, "pFIELD_ARRAY"), v As Object() = Arg(c, "pVALUE_ARRAY")
                Return Sql(Arg(c, "Store_Procedure_Name"),
                           Function(cmd)
                               cmd.CommandType = CommandType.StoredProcedure
                               For i = 0 To f.Length - 1
                                   ' As the direct path: the first call sends text, the _End call the values (nil as NULL).
                                   cmd.Parameters.AddWithValue("@" & f(i).ToString(), If(method.EndsWith("_End"), If(v(i), DBNull.Value), "" & v(i)))
                               Next
                               cmd.ExecuteNonQuery()
                               Return True
                           End Function, False)
            Case "GetDataSet"
                type = GetType(DataSet)
                Return Load(Unwrap(Arg(c, "PSelectSQL")), Arg(c, "PTableName"))
            Case "Update_T_CODING"
                type = GetType(DataSet)
                Dim ds As DataSet = Arg(c, "custDS"), sel = Unwrap(Arg(c, "PSelectSQL"))
                Using cn = Open(), da As New SqlDataAdapter(sel, cn), cb As New SqlCommandBuilder(da)
                    da.Update(ds.Tables(0))
                End Using
                Return Load(sel, Arg(c, "PTableName"))
        End Select
        Throw New NotSupportedException("No method " & method)
    End Function

    Function Open() As SqlConnection
        Dim port = IO.File.ReadAllText(Cfg("sqlport")).Trim()
        Dim cn As New SqlConnection($"Data Source=127.0.0.1,{port};Initial Catalog={Cfg("database")};User ID={Cfg("user")};Password={Cfg("password")};Pooling=false")
        cn.Open()
        Return cn
    End Function

    Function Sql(text As String, run As Func(Of SqlCommand, Object), failed As Object) As Object
        Try
            Using cn = Open(), cmd As New SqlCommand(text, cn)
                Return run(cmd)
            End Using
        Catch ex As SqlException
            Console.WriteLine(ex.Message)
            Return failed
        End Try
    End Function

    Function Fill(cmd As SqlCommand, dt As DataTable) As DataTable
        Using da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Function Load(sel As String, table As String) As DataSet
        Dim ds As New DataSet()
        Using cn = Open(), da As New SqlDataAdapter(sel, cn)
            da.Fill(ds, table)
        End Using
        Return ds
    End Function

    ''' <summary>The text CreateP_All wrapped: P1 # P2 # P3 # P4 joined by "#$%#". P2 carries the
    ''' request's one-time key (a GUID: padded, shifted, Triple-DES under the service key); P1 the text
    ''' (AES under the P1 keys, Triple-DES under the one-time key, padded). P3 and P4 are checks of
    ''' the pieces and are not needed to read them.</summary>
    Public Function Unwrap(pAll As String) As String
        Dim p = pAll.Split({"#$%#"}, StringSplitOptions.None)
        Dim serviceKey = String.Join("", Cfg("p2key").Split(","c).Select(Function(k) k & Chr(255)))
        Dim once = UnPad(UnShift(DecryptDes(p(1), serviceKey)))
        Return DecryptAes(DecryptDes(UnPad(p(0)), once))
    End Function

    ''' <summary>Hash_PWD(s, False) puts a random letter either side of each character; this keeps the middle one.</summary>
    Public Function UnPad(s As String) As String
        Return String.Concat(Enumerable.Range(0, s.Length \ 3).Select(Function(i) s(i * 3 + 1)))
    End Function

    ''' <summary>Hash_Value(s, True) moves characters 32..108 up by 20; this moves 52..128 back.</summary>
    Function UnShift(s As String) As String
        Return String.Concat(s.Select(Function(ch) If(Asc(ch) >= 52 AndAlso Asc(ch) <= 128, Chr(Asc(ch) - 20), ch)))
    End Function

    Function DecryptDes(b64 As String, key As String) As String
        Using md5 As New MD5CryptoServiceProvider(), des As New TripleDESCryptoServiceProvider()
            des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(key))
            des.Mode = CipherMode.ECB
            Dim b = Convert.FromBase64String(b64)
            Return Encoding.UTF8.GetString(des.CreateDecryptor().TransformFinalBlock(b, 0, b.Length))
        End Using
    End Function

    Function DecryptAes(b64 As String) As String
        Using pass As New PasswordDeriveBytes(Cfg("p1pass"), Encoding.ASCII.GetBytes(Cfg("p1salt")), "SHA1", 2), aes As New RijndaelManaged()
            aes.Mode = CipherMode.CBC
            Dim b = Convert.FromBase64String(b64)
            Return Encoding.UTF8.GetString(aes.CreateDecryptor(pass.GetBytes(32), Encoding.ASCII.GetBytes(Cfg("iv"))).TransformFinalBlock(b, 0, b.Length))
        End Using
    End Function
End Module

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebReference
    
    ''' <summary>
    ''' Forwards nineteen remote SOAP operations over HTTP (a login, SQL text, stored procedure
    ''' arguments, DataTable and DataSet reads and updates, and binary or file uploads), and exposes
    ''' each operation in three ways. The blocking method places its arguments in a fixed order for
    ''' Invoke and casts the first element of the reply. The two Async overloads go through
    ''' InvokeAsync with a lazily cached SendOrPostCallback. That callback wraps the outcome in a
    ''' per-operation EventArgs object and raises the matching Completed event. The endpoint is read
    ''' from application settings at construction. The Url and UseDefaultCredentials properties
    ''' share one flag, so default credentials switched on for a localhost endpoint are switched off
    ''' again when the address moves elsewhere, unless the caller chose them deliberately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WS_DRAVADEX_DEHSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WS_DRAVADEX_DEH
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of the nineteen SendOrPostCallback fields caches the delegate to one private
        ''' On…OperationCompleted handler. It starts as Nothing and is created on the first Async
        ''' call of its operation, so every later call on this instance reuses the same delegate.
        ''' </summary>
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Shared by all pending Run_Sql calls on this instance. Concurrent calls are told apart
        ''' only by the userState each passes, never by this delegate.
        ''' </summary>
        Private Run_SqlOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_return_SqlOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_DataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Update_T_CODING2_FieldByIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Update_T_CODING_FieldByIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_Store_Procedure_EndOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_Store_ProcedureOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Used for GetDataSet only. GetDataSet1 and GetDataSet2 keep their own callbacks because
        ''' each raises a different event.
        ''' </summary>
        Private GetDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataSet1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataSet2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Update_T_CODINGOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Update_T_CODING1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Update_T_CODING2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_CMDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_CMD2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_BINOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_SaveFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Run_Sql_SaveFile2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential mode counts as chosen, either through the UseDefaultCredentials
        ''' property or because the constructor found a non-local endpoint. While it is False, the
        ''' Url setter may turn default credentials off when the address leaves localhost.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from the default settings instance through the shadowed Url setter,
        ''' then decides the credential mode from that address.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url property below, so its setter's credential check runs
            ' here as well, while the flag still holds the Boolean default of False.
            Me.Url = My.MySettings.Default.Common_WebReference_WS_DRAVADEX_DEH
            ' A localhost address on port 1024 or higher, such as port 8080, counts as local and
            ' gets the process's default credentials. The flag stays False so that a later move to
            ' a non-local Url can undo this.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other address the mode is treated as fixed, so later Url changes never
                ' alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also reset credentials. Code
        ''' holding this object through a base-class reference reaches the base property and skips
        ''' that check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the old address was local, nobody chose the
                ' credential mode, and the new address is not local. Moving from localhost port
                ' 8080 to a remote host therefore stops sending default credentials. Moving
                ' between two localhost ports, or leaving localhost after UseDefaultCredentials
                ' was set, changes nothing. Because AndAlso short-circuits, the new value is
                ' parsed only when the first two tests pass, and only then can a malformed value
                ' raise UriFormatException here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through the
                    ' shadowed setter would mark the mode as explicitly chosen.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored only after the credential decision, because the checks above must compare
                ' against the old MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment made through this class also records
        ''' that the caller chose the credential mode.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even of False, pins the choice, so the Url setter no longer
                ' overrides it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once per LoginAsync call, through the synchronization context captured when the
        ''' call started (on a UI thread, that thread), and only while a handler is attached. A call
        ''' made with no handler finishes without any notice.
        ''' </summary>
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        Public Event Run_SqlCompleted As Run_SqlCompletedEventHandler
        
        Public Event Get_return_SqlCompleted As Get_return_SqlCompletedEventHandler
        
        Public Event Get_DataTableCompleted As Get_DataTableCompletedEventHandler
        
        Public Event Update_T_CODING2_FieldByIDCompleted As Update_T_CODING2_FieldByIDCompletedEventHandler
        
        Public Event Update_T_CODING_FieldByIDCompleted As Update_T_CODING_FieldByIDCompletedEventHandler
        
        Public Event Run_Sql_Store_Procedure_EndCompleted As Run_Sql_Store_Procedure_EndCompletedEventHandler
        
        Public Event Run_Sql_Store_ProcedureCompleted As Run_Sql_Store_ProcedureCompletedEventHandler
        
        ''' <summary>
        ''' Handlers get a GetDataSetCompletedEventArgs built from the base class's results array,
        ''' whose first element holds the deserialized DataSet when the call succeeded.
        ''' </summary>
        Public Event GetDataSetCompleted As GetDataSetCompletedEventHandler
        
        Public Event GetDataSet1Completed As GetDataSet1CompletedEventHandler
        
        Public Event GetDataSet2Completed As GetDataSet2CompletedEventHandler
        
        Public Event Update_T_CODINGCompleted As Update_T_CODINGCompletedEventHandler
        
        Public Event Update_T_CODING1Completed As Update_T_CODING1CompletedEventHandler
        
        Public Event Update_T_CODING2Completed As Update_T_CODING2CompletedEventHandler
        
        Public Event Run_Sql_CMDCompleted As Run_Sql_CMDCompletedEventHandler
        
        Public Event Run_Sql_CMD2Completed As Run_Sql_CMD2CompletedEventHandler
        
        Public Event Run_Sql_BINCompleted As Run_Sql_BINCompletedEventHandler
        
        Public Event Run_Sql_SaveFileCompleted As Run_Sql_SaveFileCompletedEventHandler
        
        ''' <summary>
        ''' Declared last, but it follows the same rule as the others: one event per completed
        ''' Run_Sql_SaveFile2Async call, including failed and cancelled ones.
        ''' </summary>
        Public Event Run_Sql_SaveFile2Completed As Run_Sql_SaveFile2CompletedEventHandler
        
        ''' <summary>
        ''' This attribute supplies the SOAPAction header and the wrapper namespaces. With Literal
        ''' use and Wrapped style, the three arguments travel as child elements named pCode, pUser
        ''' and pPassword inside a Login element, so renaming a parameter changes the XML the
        ''' service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal pCode As Object, ByVal pUser As String, ByVal pPassword As String) As String
            ' Blocks until the reply arrives. Invoke maps the array to message parts by position,
            ' so the order here must match the signature. A SOAP fault comes back as a
            ' SoapException and a transport failure as a WebException, so neither returns a value.
            Dim results() As Object = Me.Invoke("Login", New Object() {pCode, pUser, pPassword})
            ' The reply carries the return value as its first element. A missing value casts to
            ' Nothing for a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as the user state. Two such calls pending at
        ''' once then share the same state for cancellation.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal pCode As Object, ByVal pUser As String, ByVal pPassword As String)
            Me.LoginAsync(pCode, pUser, pPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once; the result arrives only through LoginCompleted. userState identifies
        ''' this call to CancelAsync and comes back unchanged in the event arguments.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal pCode As Object, ByVal pUser As String, ByVal pPassword As String, ByVal userState As Object)
            ' Lazily created and then reused by every later LoginAsync call on this instance.
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            ' Uses the same argument order as the blocking Login. The base class captures the
            ' current synchronization context here and later posts the callback through it.
            Me.InvokeAsync("Login", New Object() {pCode, pUser, pPassword}, Me.LoginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for each LoginAsync call. arg is the InvokeCompletedEventArgs the
        ''' base class built, carrying either the results or the exception, plus the cancelled flag
        ''' and the caller's user state.
        ''' </summary>
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            ' LoginCompletedEvent is the backing delegate field Visual Basic declares for the
            ' LoginCompleted event. Testing it skips building event arguments when nobody listens.
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error and Cancelled are passed on as received, so a failed or cancelled
                ' call still raises the event, and handlers must look at Error and Cancelled
                ' before trusting the results.
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Wrapped literal message with the children SQL_Excute and ShowError. Because SQL_Excute
        ''' is typed Object, its runtime type decides how XmlSerializer writes it, and a type the
        ''' serializer cannot map raises an exception before anything is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql(ByVal SQL_Excute As Object, ByVal ShowError As String) As Integer
            ' The client does not interpret ShowError; it is sent through as text.
            Dim results() As Object = Me.Invoke("Run_Sql", New Object() {SQL_Excute, ShowError})
            ' CType from Object to Integer turns a returned Nothing into 0, and a value that
            ' cannot convert raises InvalidCastException.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Run_SqlAsync(ByVal SQL_Excute As Object, ByVal ShowError As String)
            Me.Run_SqlAsync(SQL_Excute, ShowError, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches its callback the same way LoginAsync does, so only the operation name, the
        ''' argument array and the event differ.
        ''' </summary>
        Public Overloads Sub Run_SqlAsync(ByVal SQL_Excute As Object, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_SqlOperationCompleted Is Nothing) Then
                Me.Run_SqlOperationCompleted = AddressOf Me.OnRun_SqlOperationCompleted
            End If
            Me.InvokeAsync("Run_Sql", New Object() {SQL_Excute, ShowError}, Me.Run_SqlOperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_SqlOperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_SqlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises Run_SqlCompleted with the raw results array. The Integer lives in its
                ' first element when Error is Nothing.
                RaiseEvent Run_SqlCompleted(Me, New Run_SqlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three wrapped elements in the order SQL, Convert2String, ShowError. Only SQL is typed
        ''' Object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Get_return_Sql", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_return_Sql(ByVal SQL As Object, ByVal Convert2String As String, ByVal ShowError As String) As Object
            Dim results() As Object = Me.Invoke("Get_return_Sql", New Object() {SQL, Convert2String, ShowError})
            ' Returned without a cast, exactly as the deserializer produced it from the response
            ' element. Callers must convert it themselves, and the client applies no conversion
            ' based on Convert2String.
            Return results(0)
        End Function
        
        Public Overloads Sub Get_return_SqlAsync(ByVal SQL As Object, ByVal Convert2String As String, ByVal ShowError As String)
            Me.Get_return_SqlAsync(SQL, Convert2String, ShowError, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same argument order as Get_return_Sql. Handlers of Get_return_SqlCompleted get the same
        ''' untyped value inside the results array.
        ''' </summary>
        Public Overloads Sub Get_return_SqlAsync(ByVal SQL As Object, ByVal Convert2String As String, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Get_return_SqlOperationCompleted Is Nothing) Then
                Me.Get_return_SqlOperationCompleted = AddressOf Me.OnGet_return_SqlOperationCompleted
            End If
            Me.InvokeAsync("Get_return_Sql", New Object() {SQL, Convert2String, ShowError}, Me.Get_return_SqlOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_return_SqlOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_return_SqlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_return_SqlCompleted(Me, New Get_return_SqlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Get_DataTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_DataTable(ByVal sql As Object, ByVal ShowError As String) As System.Data.DataTable
            Dim results() As Object = Me.Invoke("Get_DataTable", New Object() {sql, ShowError})
            ' CType only checks the type here. A Nothing reply stays Nothing rather than becoming
            ' an empty table.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub Get_DataTableAsync(ByVal sql As Object, ByVal ShowError As String)
            Me.Get_DataTableAsync(sql, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Get_DataTableAsync(ByVal sql As Object, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Get_DataTableOperationCompleted Is Nothing) Then
                Me.Get_DataTableOperationCompleted = AddressOf Me.OnGet_DataTableOperationCompleted
            End If
            Me.InvokeAsync("Get_DataTable", New Object() {sql, ShowError}, Me.Get_DataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_DataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_DataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_DataTableCompleted(Me, New Get_DataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pID and pField are sent as strings while pNewValue is Object, so the new value keeps the
        ''' primitive type the caller gives it, as written by XmlSerializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_T_CODING2_FieldByID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Update_T_CODING2_FieldByID(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String) As Boolean
            Dim results() As Object = Me.Invoke("Update_T_CODING2_FieldByID", New Object() {pID, pNewValue, pField})
            ' CType turns Nothing into False, so an empty reply reads the same as a False answer.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub Update_T_CODING2_FieldByIDAsync(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String)
            Me.Update_T_CODING2_FieldByIDAsync(pID, pNewValue, pField, Nothing)
        End Sub
        
        Public Overloads Sub Update_T_CODING2_FieldByIDAsync(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String, ByVal userState As Object)
            If (Me.Update_T_CODING2_FieldByIDOperationCompleted Is Nothing) Then
                Me.Update_T_CODING2_FieldByIDOperationCompleted = AddressOf Me.OnUpdate_T_CODING2_FieldByIDOperationCompleted
            End If
            Me.InvokeAsync("Update_T_CODING2_FieldByID", New Object() {pID, pNewValue, pField}, Me.Update_T_CODING2_FieldByIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Like every other completion handler here, it does nothing when no handler is attached to
        ''' the matching event.
        ''' </summary>
        Private Sub OnUpdate_T_CODING2_FieldByIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.Update_T_CODING2_FieldByIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Update_T_CODING2_FieldByIDCompleted(Me, New Update_T_CODING2_FieldByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same message shape and Boolean result as Update_T_CODING2_FieldByID. Only the operation
        ''' name and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_T_CODING_FieldByID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Update_T_CODING_FieldByID(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String) As Boolean
            Dim results() As Object = Me.Invoke("Update_T_CODING_FieldByID", New Object() {pID, pNewValue, pField})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub Update_T_CODING_FieldByIDAsync(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String)
            Me.Update_T_CODING_FieldByIDAsync(pID, pNewValue, pField, Nothing)
        End Sub
        
        Public Overloads Sub Update_T_CODING_FieldByIDAsync(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String, ByVal userState As Object)
            If (Me.Update_T_CODING_FieldByIDOperationCompleted Is Nothing) Then
                Me.Update_T_CODING_FieldByIDOperationCompleted = AddressOf Me.OnUpdate_T_CODING_FieldByIDOperationCompleted
            End If
            Me.InvokeAsync("Update_T_CODING_FieldByID", New Object() {pID, pNewValue, pField}, Me.Update_T_CODING_FieldByIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdate_T_CODING_FieldByIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.Update_T_CODING_FieldByIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Update_T_CODING_FieldByIDCompleted(Me, New Update_T_CODING_FieldByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' pFIELD_ARRAY and pVALUE_ARRAY go out as two separate Object arrays alongside
        ''' Tedad_Parameter. The client compares neither their lengths with each other nor either
        ''' one with Tedad_Parameter, so keeping item i of one matched to item i of the other is up
        ''' to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_Store_Procedure_End", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_Store_Procedure_End(ByVal pFIELD_ARRAY() As Object, ByVal pVALUE_ARRAY() As Object, ByVal Store_Procedure_Name As String, ByVal Tedad_Parameter As Integer, ByVal ShowError As String) As Boolean
            ' Five arguments, in the same order as the signature. Each array element is serialized
            ' by its own runtime type.
            Dim results() As Object = Me.Invoke("Run_Sql_Store_Procedure_End", New Object() {pFIELD_ARRAY, pVALUE_ARRAY, Store_Procedure_Name, Tedad_Parameter, ShowError})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub Run_Sql_Store_Procedure_EndAsync(ByVal pFIELD_ARRAY() As Object, ByVal pVALUE_ARRAY() As Object, ByVal Store_Procedure_Name As String, ByVal Tedad_Parameter As Integer, ByVal ShowError As String)
            Me.Run_Sql_Store_Procedure_EndAsync(pFIELD_ARRAY, pVALUE_ARRAY, Store_Procedure_Name, Tedad_Parameter, ShowError, Nothing)
        End Sub
        
        ''' <summary>
        ''' The arrays are handed to InvokeAsync by reference. Changing them before the request is
        ''' serialized could alter what is sent, so callers should leave them untouched until the
        ''' call completes.
        ''' </summary>
        Public Overloads Sub Run_Sql_Store_Procedure_EndAsync(ByVal pFIELD_ARRAY() As Object, ByVal pVALUE_ARRAY() As Object, ByVal Store_Procedure_Name As String, ByVal Tedad_Parameter As Integer, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_Store_Procedure_EndOperationCompleted Is Nothing) Then
                Me.Run_Sql_Store_Procedure_EndOperationCompleted = AddressOf Me.OnRun_Sql_Store_Procedure_EndOperationCompleted
            End If
            Me.InvokeAsync("Run_Sql_Store_Procedure_End", New Object() {pFIELD_ARRAY, pVALUE_ARRAY, Store_Procedure_Name, Tedad_Parameter, ShowError}, Me.Run_Sql_Store_Procedure_EndOperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_Store_Procedure_EndOperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_Store_Procedure_EndCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_Store_Procedure_EndCompleted(Me, New Run_Sql_Store_Procedure_EndCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same five parameters and types as Run_Sql_Store_Procedure_End. On the wire the two
        ''' differ only in operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_Store_Procedure", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_Store_Procedure(ByVal pFIELD_ARRAY() As Object, ByVal pVALUE_ARRAY() As Object, ByVal Store_Procedure_Name As String, ByVal Tedad_Parameter As Integer, ByVal ShowError As String) As Boolean
            Dim results() As Object = Me.Invoke("Run_Sql_Store_Procedure", New Object() {pFIELD_ARRAY, pVALUE_ARRAY, Store_Procedure_Name, Tedad_Parameter, ShowError})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub Run_Sql_Store_ProcedureAsync(ByVal pFIELD_ARRAY() As Object, ByVal pVALUE_ARRAY() As Object, ByVal Store_Procedure_Name As String, ByVal Tedad_Parameter As Integer, ByVal ShowError As String)
            Me.Run_Sql_Store_ProcedureAsync(pFIELD_ARRAY, pVALUE_ARRAY, Store_Procedure_Name, Tedad_Parameter, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Run_Sql_Store_ProcedureAsync(ByVal pFIELD_ARRAY() As Object, ByVal pVALUE_ARRAY() As Object, ByVal Store_Procedure_Name As String, ByVal Tedad_Parameter As Integer, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_Store_ProcedureOperationCompleted Is Nothing) Then
                Me.Run_Sql_Store_ProcedureOperationCompleted = AddressOf Me.OnRun_Sql_Store_ProcedureOperationCompleted
            End If
            Me.InvokeAsync("Run_Sql_Store_Procedure", New Object() {pFIELD_ARRAY, pVALUE_ARRAY, Store_Procedure_Name, Tedad_Parameter, ShowError}, Me.Run_Sql_Store_ProcedureOperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_Store_ProcedureOperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_Store_ProcedureCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_Store_ProcedureCompleted(Me, New Run_Sql_Store_ProcedureCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven wrapped elements in the order PSelectSQL, pNoeRecord, PTableName, pWhereDelete,
        ''' pWhereUpdate, pExceptFields, pCols. Only PSelectSQL is typed Object; the rest are
        ''' strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataSet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSet(ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, ByVal pCols As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetDataSet", New Object() {PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols})
            ' The DataSet, schema included, comes back as XML and is rebuilt as a new object on
            ' each call.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataSetAsync(ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, ByVal pCols As String)
            Me.GetDataSetAsync(PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols, Nothing)
        End Sub
        
        Public Overloads Sub GetDataSetAsync(ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, ByVal pCols As String, ByVal userState As Object)
            If (Me.GetDataSetOperationCompleted Is Nothing) Then
                Me.GetDataSetOperationCompleted = AddressOf Me.OnGetDataSetOperationCompleted
            End If
            Me.InvokeAsync("GetDataSet", New Object() {PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols}, Me.GetDataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDataSetCompleted with the DataSet still inside the results array. Nothing is
        ''' cast here, so a wrong reply type surfaces only when a handler reads it.
        ''' </summary>
        Private Sub OnGetDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataSetCompleted(Me, New GetDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the first three of GetDataSet's parameters in the same order and returns a DataSet
        ''' the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataSet1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSet1(ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetDataSet1", New Object() {PSelectSQL, pNoeRecord, PTableName})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataSet1Async(ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String)
            Me.GetDataSet1Async(PSelectSQL, pNoeRecord, PTableName, Nothing)
        End Sub
        
        Public Overloads Sub GetDataSet1Async(ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal userState As Object)
            If (Me.GetDataSet1OperationCompleted Is Nothing) Then
                Me.GetDataSet1OperationCompleted = AddressOf Me.OnGetDataSet1OperationCompleted
            End If
            Me.InvokeAsync("GetDataSet1", New Object() {PSelectSQL, pNoeRecord, PTableName}, Me.GetDataSet1OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataSet1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataSet1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataSet1Completed(Me, New GetDataSet1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Drops pNoeRecord, leaving only PSelectSQL and PTableName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataSet2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSet2(ByVal PSelectSQL As Object, ByVal PTableName As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetDataSet2", New Object() {PSelectSQL, PTableName})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDataSet2Async(ByVal PSelectSQL As Object, ByVal PTableName As String)
            Me.GetDataSet2Async(PSelectSQL, PTableName, Nothing)
        End Sub
        
        Public Overloads Sub GetDataSet2Async(ByVal PSelectSQL As Object, ByVal PTableName As String, ByVal userState As Object)
            If (Me.GetDataSet2OperationCompleted Is Nothing) Then
                Me.GetDataSet2OperationCompleted = AddressOf Me.OnGetDataSet2OperationCompleted
            End If
            Me.InvokeAsync("GetDataSet2", New Object() {PSelectSQL, PTableName}, Me.GetDataSet2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataSet2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataSet2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataSet2Completed(Me, New GetDataSet2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' custDS is serialized whole, schema and rows, into the request. The DataSet returned is a
        ''' new object deserialized from the reply, not custDS. PSelectSQL is a String here but an
        ''' Object in Update_T_CODING1 and Update_T_CODING2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_T_CODING", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Update_T_CODING(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, ByVal pCols As String) As System.Data.DataSet
            ' Eight arguments: custDS first, then the same seven strings GetDataSet takes, in the
            ' same order.
            Dim results() As Object = Me.Invoke("Update_T_CODING", New Object() {custDS, PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Update_T_CODINGAsync(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, ByVal pCols As String)
            Me.Update_T_CODINGAsync(custDS, PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols, Nothing)
        End Sub
        
        ''' <summary>
        ''' custDS is captured by reference in the argument array. It is read when the request body
        ''' is written, not when this method returns.
        ''' </summary>
        Public Overloads Sub Update_T_CODINGAsync(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, ByVal pCols As String, ByVal userState As Object)
            If (Me.Update_T_CODINGOperationCompleted Is Nothing) Then
                Me.Update_T_CODINGOperationCompleted = AddressOf Me.OnUpdate_T_CODINGOperationCompleted
            End If
            Me.InvokeAsync("Update_T_CODING", New Object() {custDS, PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols}, Me.Update_T_CODINGOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdate_T_CODINGOperationCompleted(ByVal arg As Object)
            If (Not (Me.Update_T_CODINGCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Update_T_CODINGCompleted(Me, New Update_T_CODINGCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' custDS followed by GetDataSet1's three arguments. Here PSelectSQL is typed Object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_T_CODING1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Update_T_CODING1(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Update_T_CODING1", New Object() {custDS, PSelectSQL, pNoeRecord, PTableName})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Update_T_CODING1Async(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String)
            Me.Update_T_CODING1Async(custDS, PSelectSQL, pNoeRecord, PTableName, Nothing)
        End Sub
        
        Public Overloads Sub Update_T_CODING1Async(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As Object, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal userState As Object)
            If (Me.Update_T_CODING1OperationCompleted Is Nothing) Then
                Me.Update_T_CODING1OperationCompleted = AddressOf Me.OnUpdate_T_CODING1OperationCompleted
            End If
            Me.InvokeAsync("Update_T_CODING1", New Object() {custDS, PSelectSQL, pNoeRecord, PTableName}, Me.Update_T_CODING1OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdate_T_CODING1OperationCompleted(ByVal arg As Object)
            If (Not (Me.Update_T_CODING1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Update_T_CODING1Completed(Me, New Update_T_CODING1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' custDS followed by GetDataSet2's two arguments, PSelectSQL and PTableName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_T_CODING2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Update_T_CODING2(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As Object, ByVal PTableName As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Update_T_CODING2", New Object() {custDS, PSelectSQL, PTableName})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Update_T_CODING2Async(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As Object, ByVal PTableName As String)
            Me.Update_T_CODING2Async(custDS, PSelectSQL, PTableName, Nothing)
        End Sub
        
        Public Overloads Sub Update_T_CODING2Async(ByVal custDS As System.Data.DataSet, ByVal PSelectSQL As Object, ByVal PTableName As String, ByVal userState As Object)
            If (Me.Update_T_CODING2OperationCompleted Is Nothing) Then
                Me.Update_T_CODING2OperationCompleted = AddressOf Me.OnUpdate_T_CODING2OperationCompleted
            End If
            Me.InvokeAsync("Update_T_CODING2", New Object() {custDS, PSelectSQL, PTableName}, Me.Update_T_CODING2OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdate_T_CODING2OperationCompleted(ByVal arg As Object)
            If (Not (Me.Update_T_CODING2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises Update_T_CODING2Completed. The updated DataSet arrives inside the results
                ' array, separate from the custDS the caller sent.
                RaiseEvent Update_T_CODING2Completed(Me, New Update_T_CODING2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SQL_Excute is a String here, unlike Run_Sql. fields and params are two parallel Object
        ''' arrays sent as they are, with no client-side check that their lengths agree.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_CMD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_CMD(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal ShowError As String) As Integer
            Dim results() As Object = Me.Invoke("Run_Sql_CMD", New Object() {SQL_Excute, fields, params, ShowError})
            ' An Integer result as in Run_Sql: Nothing becomes 0 and an unconvertible value raises
            ' InvalidCastException.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Run_Sql_CMDAsync(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal ShowError As String)
            Me.Run_Sql_CMDAsync(SQL_Excute, fields, params, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Run_Sql_CMDAsync(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_CMDOperationCompleted Is Nothing) Then
                Me.Run_Sql_CMDOperationCompleted = AddressOf Me.OnRun_Sql_CMDOperationCompleted
            End If
            Me.InvokeAsync("Run_Sql_CMD", New Object() {SQL_Excute, fields, params, ShowError}, Me.Run_Sql_CMDOperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_CMDOperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_CMDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_CMDCompleted(Me, New Run_Sql_CMDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Identical signature and return type to Run_Sql_CMD. Only the operation name and
        ''' SOAPAction tell them apart.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_CMD2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_CMD2(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal ShowError As String) As Integer
            Dim results() As Object = Me.Invoke("Run_Sql_CMD2", New Object() {SQL_Excute, fields, params, ShowError})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Run_Sql_CMD2Async(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal ShowError As String)
            Me.Run_Sql_CMD2Async(SQL_Excute, fields, params, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Run_Sql_CMD2Async(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_CMD2OperationCompleted Is Nothing) Then
                Me.Run_Sql_CMD2OperationCompleted = AddressOf Me.OnRun_Sql_CMD2OperationCompleted
            End If
            Me.InvokeAsync("Run_Sql_CMD2", New Object() {SQL_Excute, fields, params, ShowError}, Me.Run_Sql_CMD2OperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_CMD2OperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_CMD2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_CMD2Completed(Me, New Run_Sql_CMD2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' params is one Byte array marked base64Binary, so it travels as base64 text about a third
        ''' larger: 300 bytes become 400 characters. fields is a single Object here, not an array as
        ''' in Run_Sql_CMD.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_BIN", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_BIN(ByVal SQL_Excute As String, ByVal fields As Object, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal params() As Byte, ByVal ShowError As String) As Integer
            Dim results() As Object = Me.Invoke("Run_Sql_BIN", New Object() {SQL_Excute, fields, params, ShowError})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' The Async overloads carry no XmlElement attribute. The serializer takes the base64
        ''' mapping from the blocking method, found by the operation name passed to InvokeAsync.
        ''' </summary>
        Public Overloads Sub Run_Sql_BINAsync(ByVal SQL_Excute As String, ByVal fields As Object, ByVal params() As Byte, ByVal ShowError As String)
            Me.Run_Sql_BINAsync(SQL_Excute, fields, params, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Run_Sql_BINAsync(ByVal SQL_Excute As String, ByVal fields As Object, ByVal params() As Byte, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_BINOperationCompleted Is Nothing) Then
                Me.Run_Sql_BINOperationCompleted = AddressOf Me.OnRun_Sql_BINOperationCompleted
            End If
            ' A Nothing params array is still sent as an element of the message; the client does
            ' not reject it.
            Me.InvokeAsync("Run_Sql_BIN", New Object() {SQL_Excute, fields, params, ShowError}, Me.Run_Sql_BINOperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_BINOperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_BINCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_BINCompleted(Me, New Run_Sql_BINCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six wrapped elements: the SQL text, two parallel Object arrays, fieldFile as a single
        ''' Object, DataFile as base64 bytes, and ShowError. The whole file is encoded into this one
        ''' request, so 3,000,000 bytes of DataFile add 4,000,000 characters to the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_SaveFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_SaveFile(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal fieldFile As Object, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal DataFile() As Byte, ByVal ShowError As String) As Integer
            Dim results() As Object = Me.Invoke("Run_Sql_SaveFile", New Object() {SQL_Excute, fields, params, fieldFile, DataFile, ShowError})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Run_Sql_SaveFileAsync(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal fieldFile As Object, ByVal DataFile() As Byte, ByVal ShowError As String)
            Me.Run_Sql_SaveFileAsync(SQL_Excute, fields, params, fieldFile, DataFile, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Run_Sql_SaveFileAsync(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal fieldFile As Object, ByVal DataFile() As Byte, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_SaveFileOperationCompleted Is Nothing) Then
                Me.Run_Sql_SaveFileOperationCompleted = AddressOf Me.OnRun_Sql_SaveFileOperationCompleted
            End If
            ' Same six arguments in the same order as the blocking call. The file bytes are
            ' encoded only when the request is written, after this method returns.
            Me.InvokeAsync("Run_Sql_SaveFile", New Object() {SQL_Excute, fields, params, fieldFile, DataFile, ShowError}, Me.Run_Sql_SaveFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_SaveFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_SaveFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_SaveFileCompleted(Me, New Run_Sql_SaveFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters, base64 encoding and Integer result as Run_Sql_SaveFile, under its own
        ''' operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Run_Sql_SaveFile2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Run_Sql_SaveFile2(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal fieldFile As Object, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal DataFile() As Byte, ByVal ShowError As String) As Integer
            Dim results() As Object = Me.Invoke("Run_Sql_SaveFile2", New Object() {SQL_Excute, fields, params, fieldFile, DataFile, ShowError})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Run_Sql_SaveFile2Async(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal fieldFile As Object, ByVal DataFile() As Byte, ByVal ShowError As String)
            Me.Run_Sql_SaveFile2Async(SQL_Excute, fields, params, fieldFile, DataFile, ShowError, Nothing)
        End Sub
        
        Public Overloads Sub Run_Sql_SaveFile2Async(ByVal SQL_Excute As String, ByVal fields() As Object, ByVal params() As Object, ByVal fieldFile As Object, ByVal DataFile() As Byte, ByVal ShowError As String, ByVal userState As Object)
            If (Me.Run_Sql_SaveFile2OperationCompleted Is Nothing) Then
                Me.Run_Sql_SaveFile2OperationCompleted = AddressOf Me.OnRun_Sql_SaveFile2OperationCompleted
            End If
            ' The last operation follows the same pattern: lazy callback, then InvokeAsync keyed
            ' by the operation name.
            Me.InvokeAsync("Run_Sql_SaveFile2", New Object() {SQL_Excute, fields, params, fieldFile, DataFile, ShowError}, Me.Run_Sql_SaveFile2OperationCompleted, userState)
        End Sub
        
        Private Sub OnRun_Sql_SaveFile2OperationCompleted(ByVal arg As Object)
            If (Not (Me.Run_Sql_SaveFile2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Run_Sql_SaveFile2Completed(Me, New Run_Sql_SaveFile2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending call started with this same
        ''' userState object. Calls started through a short Async overload were given Nothing as
        ''' their state.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' An address counts as local only when its host is localhost, compared without regard to
        ''' case, and its port is 1024 or above. A Nothing address returns False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a relative or malformed address. An address without a
            ' port gets the scheme's default, so plain HTTP to localhost has port 80 and is not
            ' local.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

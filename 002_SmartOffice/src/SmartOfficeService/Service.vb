Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SmartOfficeService
    
    ''' <summary>
    ''' Client for the ServiceSoap binding. Each remote operation has a blocking method that returns
    ''' the server's reply, plus a pair of Async overloads that report through a matching Completed
    ''' event. The base class serializes the arguments, posts them to Url and deserializes the
    ''' answer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks like this one stay Nothing until the first Async call of their
        ''' operation, which binds them to the matching On...OperationCompleted handler. Later calls
        ''' reuse the same delegate. Each operation has its own field, so completions always reach
        ''' the event of the operation that started them.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteStringOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSql2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSqlOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteSiparisOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteIrsaliyeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteBayisSiparisOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteDepoSiparisOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StringCevirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned default credentials on by itself for a local URL.
        ''' Any assignment through UseDefaultCredentials sets it True, which stops the Url setter
        ''' from switching credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes its endpoint from the application settings, so pointing the client at another
        ''' server needs a settings change, not a code change.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter below rather than writing the
            ' base property directly.
            Me.Url = My.MySettings.Default.SmartOffice_SmartOfficeService_Service
            ' A localhost address on port 1024 or above gets the current Windows credentials
            ' automatically, and the flag records that this was not the caller's choice. Any other
            ' address leaves credentials at the base default and marks the setting as explicit, so
            ' later Url changes never alter it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base property so that moving the client away from a local endpoint also
        ''' drops credentials that were only switched on because the endpoint was local.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: built with a localhost URL on port 8080, the constructor sets
                ' credentials True and the flag False. Setting Url to a remote host then passes
                ' all three tests and clears the credentials. Had the caller assigned
                ' UseDefaultCredentials in between, the flag would be True and the credentials
                ' would stay.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, not Me.UseDefaultCredentials, so the flag
                    ' stays False and is not mistaken for a caller's choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored last because the test above must examine the old URL, read from
                ' MyBase.Url, before it is replaced.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to note that the caller has taken over the credential
        ''' setting.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From here on the Url setter leaves credentials untouched, whatever URLs follow.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised when an Async call of its operation completes, on the
        ''' synchronization context captured when the call started. It carries the result or error,
        ''' the cancel flag and the caller's userState.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event ExecuteStringCompleted As ExecuteStringCompletedEventHandler
        
        Public Event ExecuteSql2Completed As ExecuteSql2CompletedEventHandler
        
        Public Event ExecuteSqlCompleted As ExecuteSqlCompletedEventHandler
        
        Public Event ExecuteSiparisCompleted As ExecuteSiparisCompletedEventHandler
        
        Public Event ExecuteIrsaliyeCompleted As ExecuteIrsaliyeCompletedEventHandler
        
        Public Event ExecuteBayisSiparisCompleted As ExecuteBayisSiparisCompletedEventHandler
        
        Public Event ExecuteDepoSiparisCompleted As ExecuteDepoSiparisCompletedEventHandler
        
        Public Event StringCevirCompleted As StringCevirCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped SOAP: the request element is named after the operation and the
        ''' reply wraps the return value. The action string here must match the server's for the
        ''' call to be dispatched.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' An empty argument array, since the operation takes no parameters. Invoke blocks
            ' until the reply arrives and throws if the server returns a SOAP fault or the
            ' transport fails.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' The first result element is the return value; CType raises an invalid cast if the
            ' reply holds another type.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so completions of calls made this way cannot be told apart
        ''' by their state.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once; the outcome arrives through HelloWorldCompleted. userState comes back
        ''' in the event arguments and is the key CancelAsync uses to find this call, so concurrent
        ''' calls need distinct states.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' Lazy creation; keeping the delegate in a field avoids building a new one on every
            ' call.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs boxed as Object and turns it into
        ''' typed arguments for HelloWorldCompleted.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the event's hidden delegate field. It is Nothing while
            ' no handler is attached, and then the completion is dropped without building event
            ' arguments.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The byte array travels base64-encoded inside the XML body, so the whole file is held in
        ''' memory and grows by about a third on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal filedirectory As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal byt() As Byte) As String
            ' Values are matched by position to this method's parameters, so this array must keep
            ' the order path, bytes. Swapping them would send each value under the wrong element
            ' name.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {filedirectory, byt})
            ' Returns the server's string reply unchanged; its meaning is defined by the server.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without userState; completion is reported through UploadFileCompleted.
        ''' </summary>
        Public Overloads Sub UploadFileAsync(ByVal filedirectory As String, ByVal byt() As Byte)
            Me.UploadFileAsync(filedirectory, byt, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as HelloWorldAsync: the callback is created once and reused, and userState
        ''' returns in the event arguments.
        ''' </summary>
        Public Overloads Sub UploadFileAsync(ByVal filedirectory As String, ByVal byt() As Byte, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            Me.InvokeAsync("UploadFile", New Object() {filedirectory, byt}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion only when UploadFileCompleted has handlers; otherwise the reply
        ''' is discarded.
        ''' </summary>
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the server name, database name and SQL text as three strings. The client passes
        ''' them through unchanged apart from XML encoding, and returns a single string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteString(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String) As String
            ' The three values must stay in this order to match the parameters declared above.
            Dim results() As Object = Me.Invoke("ExecuteString", New Object() {sql_server, database_name, sql_string})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteStringAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String)
            Me.ExecuteStringAsync(sql_server, database_name, sql_string, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is filled on first use; results arrive in ExecuteStringCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteStringAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String, ByVal userState As Object)
            If (Me.ExecuteStringOperationCompleted Is Nothing) Then
                Me.ExecuteStringOperationCompleted = AddressOf Me.OnExecuteStringOperationCompleted
            End If
            Me.InvokeAsync("ExecuteString", New Object() {sql_server, database_name, sql_string}, Me.ExecuteStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the raw completion in ExecuteStringCompletedEventArgs when a handler exists.
        ''' </summary>
        Private Sub OnExecuteStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteStringCompleted(Me, New ExecuteStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three inputs as ExecuteString, but the reply is a base64Binary element decoded into
        ''' a byte array whose layout is decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSql2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSql2(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("ExecuteSql2", New Object() {sql_server, database_name, sql_string})
            ' Cast to Byte() to match the declared return type; any other reply type raises an
            ' invalid cast.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteSql2Async(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String)
            Me.ExecuteSql2Async(sql_server, database_name, sql_string, Nothing)
        End Sub
        
        ''' <summary>
        ''' Bytes from the server arrive through ExecuteSql2Completed, not as a return value.
        ''' </summary>
        Public Overloads Sub ExecuteSql2Async(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String, ByVal userState As Object)
            If (Me.ExecuteSql2OperationCompleted Is Nothing) Then
                Me.ExecuteSql2OperationCompleted = AddressOf Me.OnExecuteSql2OperationCompleted
            End If
            Me.InvokeAsync("ExecuteSql2", New Object() {sql_server, database_name, sql_string}, Me.ExecuteSql2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when ExecuteSql2Completed has handlers.
        ''' </summary>
        Private Sub OnExecuteSql2OperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSql2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSql2Completed(Me, New ExecuteSql2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is deserialized into a DataSet, schema and rows as the server sends them, so
        ''' callers receive tables rather than text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSql", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSql(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("ExecuteSql", New Object() {sql_server, database_name, sql_string})
            ' Cast to DataSet; the deserializer has already rebuilt it from the XML reply.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteSqlAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String)
            Me.ExecuteSqlAsync(sql_server, database_name, sql_string, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet arrives later through ExecuteSqlCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteSqlAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String, ByVal userState As Object)
            If (Me.ExecuteSqlOperationCompleted Is Nothing) Then
                Me.ExecuteSqlOperationCompleted = AddressOf Me.OnExecuteSqlOperationCompleted
            End If
            Me.InvokeAsync("ExecuteSql", New Object() {sql_server, database_name, sql_string}, Me.ExecuteSqlOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when ExecuteSqlCompleted has handlers.
        ''' </summary>
        Private Sub OnExecuteSqlOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSqlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSqlCompleted(Me, New ExecuteSqlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same three string inputs and string reply as ExecuteString, sent under its own SOAP
        ''' action so the server dispatches it to a separate operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSiparis", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSiparis(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String) As String
            Dim results() As Object = Me.Invoke("ExecuteSiparis", New Object() {sql_server, database_name, sql_string})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteSiparisAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String)
            Me.ExecuteSiparisAsync(sql_server, database_name, sql_string, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field, so completions land in ExecuteSiparisCompleted and not in
        ''' ExecuteStringCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteSiparisAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String, ByVal userState As Object)
            If (Me.ExecuteSiparisOperationCompleted Is Nothing) Then
                Me.ExecuteSiparisOperationCompleted = AddressOf Me.OnExecuteSiparisOperationCompleted
            End If
            Me.InvokeAsync("ExecuteSiparis", New Object() {sql_server, database_name, sql_string}, Me.ExecuteSiparisOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when ExecuteSiparisCompleted has handlers.
        ''' </summary>
        Private Sub OnExecuteSiparisOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSiparisCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSiparisCompleted(Me, New ExecuteSiparisCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two DataTables after the server and database names. DataTable serializes itself to
        ''' XML with its schema, and it refuses to do so without a TableName, so each table passed
        ''' here needs one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteIrsaliye", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteIrsaliye(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable) As String
            ' Four values in declared order; dt and dtDeletesRow travel as separate elements.
            Dim results() As Object = Me.Invoke("ExecuteIrsaliye", New Object() {sql_server, database_name, dt, dtDeletesRow})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteIrsaliyeAsync(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable)
            Me.ExecuteIrsaliyeAsync(sql_server, database_name, dt, dtDeletesRow, Nothing)
        End Sub
        
        ''' <summary>
        ''' The tables are referenced from the argument array until the request is written, so they
        ''' should not be changed while the call is pending.
        ''' </summary>
        Public Overloads Sub ExecuteIrsaliyeAsync(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable, ByVal userState As Object)
            If (Me.ExecuteIrsaliyeOperationCompleted Is Nothing) Then
                Me.ExecuteIrsaliyeOperationCompleted = AddressOf Me.OnExecuteIrsaliyeOperationCompleted
            End If
            Me.InvokeAsync("ExecuteIrsaliye", New Object() {sql_server, database_name, dt, dtDeletesRow}, Me.ExecuteIrsaliyeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when ExecuteIrsaliyeCompleted has handlers.
        ''' </summary>
        Private Sub OnExecuteIrsaliyeOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteIrsaliyeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteIrsaliyeCompleted(Me, New ExecuteIrsaliyeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as ExecuteIrsaliye, two DataTables in and a string out, under its own SOAP
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteBayisSiparis", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteBayisSiparis(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable) As String
            Dim results() As Object = Me.Invoke("ExecuteBayisSiparis", New Object() {sql_server, database_name, dt, dtDeletesRow})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteBayisSiparisAsync(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable)
            Me.ExecuteBayisSiparisAsync(sql_server, database_name, dt, dtDeletesRow, Nothing)
        End Sub
        
        ''' <summary>
        ''' Its own callback field routes completion to ExecuteBayisSiparisCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteBayisSiparisAsync(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable, ByVal userState As Object)
            If (Me.ExecuteBayisSiparisOperationCompleted Is Nothing) Then
                Me.ExecuteBayisSiparisOperationCompleted = AddressOf Me.OnExecuteBayisSiparisOperationCompleted
            End If
            Me.InvokeAsync("ExecuteBayisSiparis", New Object() {sql_server, database_name, dt, dtDeletesRow}, Me.ExecuteBayisSiparisOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when ExecuteBayisSiparisCompleted has handlers.
        ''' </summary>
        Private Sub OnExecuteBayisSiparisOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteBayisSiparisCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteBayisSiparisCompleted(Me, New ExecuteBayisSiparisCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as ExecuteIrsaliye, two DataTables in and a string out, under its own SOAP
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteDepoSiparis", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteDepoSiparis(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable) As String
            Dim results() As Object = Me.Invoke("ExecuteDepoSiparis", New Object() {sql_server, database_name, dt, dtDeletesRow})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteDepoSiparisAsync(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable)
            Me.ExecuteDepoSiparisAsync(sql_server, database_name, dt, dtDeletesRow, Nothing)
        End Sub
        
        ''' <summary>
        ''' Its own callback field routes completion to ExecuteDepoSiparisCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteDepoSiparisAsync(ByVal sql_server As String, ByVal database_name As String, ByVal dt As System.Data.DataTable, ByVal dtDeletesRow As System.Data.DataTable, ByVal userState As Object)
            If (Me.ExecuteDepoSiparisOperationCompleted Is Nothing) Then
                Me.ExecuteDepoSiparisOperationCompleted = AddressOf Me.OnExecuteDepoSiparisOperationCompleted
            End If
            Me.InvokeAsync("ExecuteDepoSiparis", New Object() {sql_server, database_name, dt, dtDeletesRow}, Me.ExecuteDepoSiparisOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when ExecuteDepoSiparisCompleted has handlers.
        ''' </summary>
        Private Sub OnExecuteDepoSiparisOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteDepoSiparisCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteDepoSiparisCompleted(Me, New ExecuteDepoSiparisCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three strings in and base64 bytes out, the same shape as ExecuteSql2 but a separate
        ''' remote operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/StringCevir", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StringCevir(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("StringCevir", New Object() {sql_server, database_name, sql_string})
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub StringCevirAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String)
            Me.StringCevirAsync(sql_server, database_name, sql_string, Nothing)
        End Sub
        
        ''' <summary>
        ''' The byte result arrives through StringCevirCompleted.
        ''' </summary>
        Public Overloads Sub StringCevirAsync(ByVal sql_server As String, ByVal database_name As String, ByVal sql_string As String, ByVal userState As Object)
            If (Me.StringCevirOperationCompleted Is Nothing) Then
                Me.StringCevirOperationCompleted = AddressOf Me.OnStringCevirOperationCompleted
            End If
            Me.InvokeAsync("StringCevir", New Object() {sql_server, database_name, sql_string}, Me.StringCevirOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards completion only when StringCevirCompleted has handlers.
        ''' </summary>
        Private Sub OnStringCevirOperationCompleted(ByVal arg As Object)
            If (Not (Me.StringCevirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StringCevirCompleted(Me, New StringCevirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base method without changing it. It cancels the pending call started with
        ''' this userState, whose Completed event then reports it as cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host is localhost, in any letter case, on port 1024 or
        ''' higher. Both the constructor and the Url setter use it to decide on automatic
        ''' credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or empty input counts as not local, so the Uri parse below is skipped.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for relative or malformed text, so a bad URL fails
            ' in the constructor or the Url setter rather than at the first call.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

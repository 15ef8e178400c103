' Wraps six SOAP operations of a remote web service in a client proxy class, Service, which sends
' document/literal wrapped requests through the framework's SOAP HTTP client base. Each operation
' has a blocking method that returns the first element of the reply array cast to the expected
' type. It also has a pair of Async overloads that start the call and later raise a matching
' Completed event. Completion flows from InvokeAsync to a private On...OperationCompleted
' callback, which repackages the framework's result into one of the typed event-argument classes;
' their Result property rethrows any error or cancellation before reading the value. The endpoint
' comes from application settings at construction, and the Url and UseDefaultCredentials
' properties share a flag that decides whether moving off a local host turns default credentials
' off.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace solmera
    
    ''' <summary>
    ''' The SoapDocumentMethod attribute on each operation tells the base class which SOAPAction
    ''' header and namespaces to put on the request. The binding name ties the class to the
    ''' ServiceSoap port. The cached callbacks and the credentials flag are per-instance state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://solmera.com/webservices/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for WebAdd, built on the first WebAddAsync call and reused
        ''' afterwards; the other five ...OperationCompleted fields follow the same pattern for
        ''' their own operations.
        ''' </summary>
        Private WebAddOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WebMultiplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTrialCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NotTakenOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the endpoint was not
        ''' local at construction. While it is false, moving Url from a local host to a remote one
        ''' switches default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url property rather than MyBase.Url, so the
            ' local-to-remote credential rule also covers the configured endpoint.
            Me.Url = Global.Trash.My.MySettings.Default.Trash_com_solmera_www_Service
            ' A localhost endpoint on port 1024 or higher is given the process's default
            ' credentials automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because the shadowed UseDefaultCredentials
                ' setter marks the flag true. Resetting it records that the choice was automatic,
                ' so a later switch to a remote Url can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint the credential setting counts as fixed, so later Url
                ' changes never alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so each assignment can apply the credential rule before the address
        ''' changes.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Clears default credentials only when all three hold: the current URL is local,
                ' the caller never set credentials explicitly, and the new URL is not local.
                ' Example: built with localhost on port 8080 and then pointed at a remote host,
                ' UseDefaultCredentials drops to False; pointed instead at localhost on port 9090,
                ' it stays True.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so the explicit-choice flag stays false; going
                    ' through Me.UseDefaultCredentials would mark it true.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so any caller assignment, even of the current value, marks the
        ''' choice as explicit and stops later Url changes from overriding it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only for calls started by WebAddAsync; the blocking WebAdd never raises it.
        ''' </summary>
        Public Event WebAddCompleted As WebAddCompletedEventHandler
        
        Public Event WebMultiplyCompleted As WebMultiplyCompletedEventHandler
        
        Public Event GetLicenseCompleted As GetLicenseCompletedEventHandler
        
        Public Event GetTrialCodeCompleted As GetTrialCodeCompletedEventHandler
        
        Public Event AddLicenseCompleted As AddLicenseCompletedEventHandler
        
        Public Event NotTakenCompleted As NotTakenCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call: Invoke serializes x and y as child elements of a wrapped WebAdd request,
        ''' waits for the reply and returns its deserialized values in order. A SOAP fault from the
        ''' service surfaces as an exception thrown from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solmera.com/webservices/WebAdd", RequestNamespace:="http://solmera.com/webservices/", ResponseNamespace:="http://solmera.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WebAdd(ByVal x As Integer, ByVal y As Integer) As Integer
            Dim results() As Object = Me.Invoke("WebAdd", New Object() {x, y})
            ' Under Visual Basic conversion rules, a Nothing element converts to 0 here rather
            ' than raising an error.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub WebAddAsync(ByVal x As Integer, ByVal y As Integer)
            Me.WebAddAsync(x, y, Nothing)
        End Sub
        
        Public Overloads Sub WebAddAsync(ByVal x As Integer, ByVal y As Integer, ByVal userState As Object)
            ' The delegate is built once and cached, so repeated async calls share the same
            ' SendOrPostCallback.
            If (Me.WebAddOperationCompleted Is Nothing) Then
                Me.WebAddOperationCompleted = AddressOf Me.OnWebAddOperationCompleted
            End If
            ' Returns at once. The base class sends the request in the background and later calls
            ' OnWebAddOperationCompleted with an InvokeCompletedEventArgs. userState is the token
            ' CancelAsync matches on, and it is handed back in the event.
            Me.InvokeAsync("WebAdd", New Object() {x, y}, Me.WebAddOperationCompleted, userState)
        End Sub
        
        Private Sub OnWebAddOperationCompleted(ByVal arg As Object)
            ' WebAddCompletedEvent is the hidden backing field Visual Basic creates for the
            ' WebAddCompleted event. When no handler is attached, the outcome of the call,
            ' including any error, is discarded.
            If (Not (Me.WebAddCompletedEvent) Is Nothing) Then
                ' The argument is the InvokeCompletedEventArgs the base class built for this call.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed arguments.
                ' Results may hold no usable value when Error is set, which is why Result checks
                ' first.
                RaiseEvent WebAddCompleted(Me, New WebAddCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as WebAdd but with the WebMultiply action; element 0 of the reply is
        ''' returned as Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solmera.com/webservices/WebMultiply", RequestNamespace:="http://solmera.com/webservices/", ResponseNamespace:="http://solmera.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WebMultiply(ByVal x As Integer, ByVal y As Integer) As Integer
            Dim results() As Object = Me.Invoke("WebMultiply", New Object() {x, y})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub WebMultiplyAsync(ByVal x As Integer, ByVal y As Integer)
            Me.WebMultiplyAsync(x, y, Nothing)
        End Sub
        
        Public Overloads Sub WebMultiplyAsync(ByVal x As Integer, ByVal y As Integer, ByVal userState As Object)
            If (Me.WebMultiplyOperationCompleted Is Nothing) Then
                Me.WebMultiplyOperationCompleted = AddressOf Me.OnWebMultiplyOperationCompleted
            End If
            Me.InvokeAsync("WebMultiply", New Object() {x, y}, Me.WebMultiplyOperationCompleted, userState)
        End Sub
        
        Private Sub OnWebMultiplyOperationCompleted(ByVal arg As Object)
            ' Same guard as the WebAdd callback: nothing runs unless a WebMultiplyCompleted
            ' handler is attached.
            If (Not (Me.WebMultiplyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WebMultiplyCompleted(Me, New WebMultiplyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends sEmail as the only parameter and returns the reply's first element as a String. A
        ''' missing element converts to Nothing, not to an empty string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solmera.com/webservices/GetLicense", RequestNamespace:="http://solmera.com/webservices/", ResponseNamespace:="http://solmera.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicense(ByVal sEmail As String) As String
            Dim results() As Object = Me.Invoke("GetLicense", New Object() {sEmail})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetLicenseAsync(ByVal sEmail As String)
            Me.GetLicenseAsync(sEmail, Nothing)
        End Sub
        
        Public Overloads Sub GetLicenseAsync(ByVal sEmail As String, ByVal userState As Object)
            If (Me.GetLicenseOperationCompleted Is Nothing) Then
                Me.GetLicenseOperationCompleted = AddressOf Me.OnGetLicenseOperationCompleted
            End If
            Me.InvokeAsync("GetLicense", New Object() {sEmail}, Me.GetLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLicenseCompleted(Me, New GetLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetLicense with the GetTrialCode action: one string in, the first reply
        ''' element out as String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solmera.com/webservices/GetTrialCode", RequestNamespace:="http://solmera.com/webservices/", ResponseNamespace:="http://solmera.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTrialCode(ByVal sEmail As String) As String
            Dim results() As Object = Me.Invoke("GetTrialCode", New Object() {sEmail})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetTrialCodeAsync(ByVal sEmail As String)
            Me.GetTrialCodeAsync(sEmail, Nothing)
        End Sub
        
        Public Overloads Sub GetTrialCodeAsync(ByVal sEmail As String, ByVal userState As Object)
            If (Me.GetTrialCodeOperationCompleted Is Nothing) Then
                Me.GetTrialCodeOperationCompleted = AddressOf Me.OnGetTrialCodeOperationCompleted
            End If
            Me.InvokeAsync("GetTrialCode", New Object() {sEmail}, Me.GetTrialCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTrialCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTrialCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTrialCodeCompleted(Me, New GetTrialCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The two strings become child elements of the wrapped request in the order sEmail, then
        ''' sCode.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solmera.com/webservices/AddLicense", RequestNamespace:="http://solmera.com/webservices/", ResponseNamespace:="http://solmera.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddLicense(ByVal sEmail As String, ByVal sCode As String) As String
            Dim results() As Object = Me.Invoke("AddLicense", New Object() {sEmail, sCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddLicenseAsync(ByVal sEmail As String, ByVal sCode As String)
            Me.AddLicenseAsync(sEmail, sCode, Nothing)
        End Sub
        
        Public Overloads Sub AddLicenseAsync(ByVal sEmail As String, ByVal sCode As String, ByVal userState As Object)
            If (Me.AddLicenseOperationCompleted Is Nothing) Then
                Me.AddLicenseOperationCompleted = AddressOf Me.OnAddLicenseOperationCompleted
            End If
            Me.InvokeAsync("AddLicense", New Object() {sEmail, sCode}, Me.AddLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddLicenseCompleted(Me, New AddLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the reply's first element as Boolean; a Nothing element converts to False under
        ''' Visual Basic rules.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solmera.com/webservices/NotTaken", RequestNamespace:="http://solmera.com/webservices/", ResponseNamespace:="http://solmera.com/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NotTaken(ByVal sCode As String, ByVal IsTrial As Boolean) As Boolean
            Dim results() As Object = Me.Invoke("NotTaken", New Object() {sCode, IsTrial})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub NotTakenAsync(ByVal sCode As String, ByVal IsTrial As Boolean)
            Me.NotTakenAsync(sCode, IsTrial, Nothing)
        End Sub
        
        Public Overloads Sub NotTakenAsync(ByVal sCode As String, ByVal IsTrial As Boolean, ByVal userState As Object)
            If (Me.NotTakenOperationCompleted Is Nothing) Then
                Me.NotTakenOperationCompleted = AddressOf Me.OnNotTakenOperationCompleted
            End If
            Me.InvokeAsync("NotTaken", New Object() {sCode, IsTrial}, Me.NotTakenOperationCompleted, userState)
        End Sub
        
        Private Sub OnNotTakenOperationCompleted(ByVal arg As Object)
            ' Same guard as the other callbacks: without a NotTakenCompleted handler, the result
            ' is dropped.
            If (Not (Me.NotTakenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NotTakenCompleted(Me, New NotTakenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Hands the token to the base class, which matches it against the userState given to a
        ''' pending InvokeAsync call. Calls started through the overloads without userState pass
        ''' Nothing.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as a local development server when its host is localhost in any letter case
        ''' and its port is 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and empty URLs count as not local, so they never trigger the credential
            ' rule.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A non-empty string that is not an absolute URI makes the Uri constructor throw, and
            ' that exception propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Completion data for WebAdd: keeps the raw reply array and exposes element 0 as Integer,
    ''' guarded by the base class's error and cancel checks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class WebAddCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply values in the order the operation returned them; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, cancel flag and user state that
            ' RaiseExceptionIfNecessary later checks.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws before touching results if the call failed or was cancelled: a
                ' TargetInvocationException wrapping Error, or an InvalidOperationException when
                ' Cancelled is set. Example: a SOAP fault makes Result throw rather than return 0.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as the WebAdd arguments, with element 0 read as the Integer returned by
    ''' WebMultiply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class WebMultiplyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' AddLicense completion data; Result is the reply's first element as a String, and a missing
    ''' element gives Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AddLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' NotTaken completion data; Result gives the Boolean reply, with a Nothing element read as
    ''' False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class NotTakenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for WebAddCompleted; sender is the Service instance that made the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub WebAddCompletedEventHandler(ByVal sender As Object, ByVal e As WebAddCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub WebMultiplyCompletedEventHandler(ByVal sender As Object, ByVal e As WebMultiplyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetTrialCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetTrialCodeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub AddLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As AddLicenseCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub NotTakenCompletedEventHandler(ByVal sender As Object, ByVal e As NotTakenCompletedEventArgs)
    
    ''' <summary>
    ''' GetLicense completion data, declared after the delegate that refers to it; declaration order
    ''' within a namespace does not matter in Visual Basic.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' GetTrialCode completion data; as with the other classes, reading Result after a failed or
    ''' cancelled call throws instead of returning a string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTrialCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace

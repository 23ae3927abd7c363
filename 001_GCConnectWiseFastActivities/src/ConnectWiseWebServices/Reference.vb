Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ConnectWiseWebServices

    ''' <summary>
    ''' SOAP client for the integration service. Each operation has a blocking form and a background
    ''' form that reports through its Completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="integration_ioSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class integration_io
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each operation has one callback, shared by all background calls of that operation on
        ''' this instance.
        ''' </summary>
        Private ProcessClientActionOperationCompleted As System.Threading.SendOrPostCallback

        Private ProcessMspApiActionOperationCompleted As System.Threading.SendOrPostCallback

        Private GetTokenOperationCompleted As System.Threading.SendOrPostCallback

        Private ExternalAuthenticationOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Only the constructor sets this to False, and only for a local endpoint. Any assignment
        ''' through UseDefaultCredentials sets it to True. The Url setter may switch default
        ''' credentials off only while it is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Reads the endpoint from settings, then decides whether the credential choice is
        ''' automatic or pinned. The order of the two lines in the first branch keeps the flag
        ''' False.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings. A non-empty value that is not an
            ' absolute URI makes the check below throw, so construction fails.
            Me.Url = My.MySettings.Default.GC_ConnectWise_FastActivities_com_meldeno_cw_integration_io
            ' Example: a settings value on the checked host with port 8080 counts as local, so
            ' default credentials go on. The same host on port 80 does not, because the check
            ' needs port 1024 or above.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must follow the line above, because the shadowed setter marks the choice as
                ' explicit. Clearing the flag lets a later Url change undo this automatic setting.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the current credential setting is treated as explicit, so
                ' no later Url change touches it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows applies only when the caller's variable is typed as this class. Setting Url
        ''' through a base-type reference runs the base setter and skips the credential logic here.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions are needed: the old endpoint is local, the choice is still
                ' automatic, and the new one is not local. Example: moving from the local
                ' port-8080 endpoint to a remote host switches default credentials off. Moving
                ' between two local endpoints leaves them on. The new value is parsed only when
                ' the first two conditions hold, and a relative URI then throws before Url
                ' changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the explicit flag stays False.
                    ' This setter only ever turns default credentials off, never back on, so
                    ' returning to a local endpoint does not restore them.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base Url is assigned after the check because the check must read the old
                ' endpoint. Assigning first would compare the new value with itself.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Like Url, this shadowing takes effect only through a reference typed as this class.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment through this property pins the choice, so later Url changes never
                ' alter it.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Raised from OnProcessClientActionOperationCompleted once a ProcessClientActionAsync call
        ''' finishes, whether it succeeded, failed or was cancelled.
        ''' </summary>
        Public Event ProcessClientActionCompleted As ProcessClientActionCompletedEventHandler

        Public Event ProcessMspApiActionCompleted As ProcessMspApiActionCompletedEventHandler

        ''' <summary>
        ''' GetTokenAsync reports here. Handlers read the token through the event argument's Result.
        ''' </summary>
        Public Event GetTokenCompleted As GetTokenCompletedEventHandler

        Public Event ExternalAuthenticationCompleted As ExternalAuthenticationCompletedEventHandler

        ''' <summary>
        ''' The action URI and namespaces must match the service's operation. If they change,
        ''' requests no longer match it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProcessClientAction", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessClientAction(ByVal actionString As String) As String
            ' Invoke returns the response values in order, and element 0 holds the return value. A
            ' SOAP fault arrives here as an exception, not as a result.
            Dim results() As Object = Me.Invoke("ProcessClientAction", New Object() {actionString})
            ' A Nothing response converts to Nothing. An element of another type makes the cast
            ' throw.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ProcessClientActionAsync(ByVal actionString As String)
            ' Passes Nothing as the user state. A caller who wants to cancel this call or tell it
            ' apart in the event must use the two-argument overload.
            Me.ProcessClientActionAsync(actionString, Nothing)
        End Sub

        ''' <summary>
        ''' The userState passed here comes back as UserState in the completion event arguments, and
        ''' CancelAsync uses it to pick the call to cancel.
        ''' </summary>
        Public Overloads Sub ProcessClientActionAsync(ByVal actionString As String, ByVal userState As Object)
            ' The callback is created on first use and reused for every later call.
            If (Me.ProcessClientActionOperationCompleted Is Nothing) Then
                Me.ProcessClientActionOperationCompleted = AddressOf Me.OnProcessClientActionOperationCompleted
            End If
            ' The argument array must match the operation's parameters in order and count. The
            ' method returns at once, and the result arrives later through the stored callback.
            Me.InvokeAsync("ProcessClientAction", New Object() {actionString}, Me.ProcessClientActionOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The argument is the completion object the base class hands to the callback.
        ''' </summary>
        Private Sub OnProcessClientActionOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome, including any error, is dropped.
            If (Not (Me.ProcessClientActionCompletedEvent) Is Nothing) Then
                ' The cast assumes the base class always passes an InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed on. The event argument reads element 0 only
                ' after confirming the call succeeded.
                RaiseEvent ProcessClientActionCompleted(Me, New ProcessClientActionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProcessMspApiAction", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessMspApiAction(ByVal actionString As String) As String
            ' Same request and response handling as ProcessClientAction, but with its own action
            ' name, callback and event.
            Dim results() As Object = Me.Invoke("ProcessMspApiAction", New Object() {actionString})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ProcessMspApiActionAsync(ByVal actionString As String)
            Me.ProcessMspApiActionAsync(actionString, Nothing)
        End Sub

        Public Overloads Sub ProcessMspApiActionAsync(ByVal actionString As String, ByVal userState As Object)
            If (Me.ProcessMspApiActionOperationCompleted Is Nothing) Then
                Me.ProcessMspApiActionOperationCompleted = AddressOf Me.OnProcessMspApiActionOperationCompleted
            End If
            ' Uses its own callback field, so completions of this operation never raise
            ' ProcessClientActionCompleted.
            Me.InvokeAsync("ProcessMspApiAction", New Object() {actionString}, Me.ProcessMspApiActionOperationCompleted, userState)
        End Sub

        Private Sub OnProcessMspApiActionOperationCompleted(ByVal arg As Object)
            If (Not (Me.ProcessMspApiActionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ProcessMspApiActionCompleted(Me, New ProcessMspApiActionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetToken", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetToken() As String
            ' The array is empty because this operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetToken", New Object(-1) {})
            ' The token string is element 0 of the response.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetTokenAsync()
            Me.GetTokenAsync(Nothing)
        End Sub

        Public Overloads Sub GetTokenAsync(ByVal userState As Object)
            If (Me.GetTokenOperationCompleted Is Nothing) Then
                Me.GetTokenOperationCompleted = AddressOf Me.OnGetTokenOperationCompleted
            End If
            ' New Object(-1) {} is an empty array, matching the operation's lack of parameters.
            Me.InvokeAsync("GetToken", New Object(-1) {}, Me.GetTokenOperationCompleted, userState)
        End Sub

        Private Sub OnGetTokenOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTokenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTokenCompleted(Me, New GetTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExternalAuthentication", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExternalAuthentication(ByVal theToken As SWSToken) As Boolean
            ' The token object is serialized as the request body. Its property names become the
            ' XML element names inside it.
            Dim results() As Object = Me.Invoke("ExternalAuthentication", New Object() {theToken})
            ' In Visual Basic, CType of Nothing to Boolean yields False, so an empty response
            ' value reads as False.
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ExternalAuthenticationAsync(ByVal theToken As SWSToken)
            Me.ExternalAuthenticationAsync(theToken, Nothing)
        End Sub

        Public Overloads Sub ExternalAuthenticationAsync(ByVal theToken As SWSToken, ByVal userState As Object)
            If (Me.ExternalAuthenticationOperationCompleted Is Nothing) Then
                Me.ExternalAuthenticationOperationCompleted = AddressOf Me.OnExternalAuthenticationOperationCompleted
            End If
            ' Follows the same pattern as the other operations. The SWSToken reference is stored
            ' with the pending call, so changes made to it before the request is sent may end up
            ' in it.
            Me.InvokeAsync("ExternalAuthentication", New Object() {theToken}, Me.ExternalAuthenticationOperationCompleted, userState)
        End Sub

        Private Sub OnExternalAuthenticationOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExternalAuthenticationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExternalAuthenticationCompleted(Me, New ExternalAuthenticationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels the pending call started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancellation is matched by the userState object, so calls started with the same
            ' userState cannot be cancelled one at a time.
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Returns True only when the URL parses, its host equals the fixed host name ignoring
        ''' case, and its port is 1024 or higher. Nothing returns False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw. That exception
            ' reaches whichever caller triggered the check, either the constructor or the Url
            ' setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: the checked host on port 8080 returns True, and on port 80 returns False. A
            ' different host on port 8080 also returns False, and a change in letter case of the
            ' host does not matter.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Property names become XML element names in the request, so renaming one changes the message
    ''' the service receives.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute()>  _
    Public Class SWSToken

        Private secGUIDField As String

        Private memberIDField As String

        ''' <summary>
        ''' The setter stores the caller's array itself, so later edits to that array change what is
        ''' sent.
        ''' </summary>
        Private passwordHashField() As Byte

        Private companyNameField As String

        ''' <summary>
        ''' The lowercase first letter here carries over to the element name in the request.
        ''' </summary>
        Public Property secGUID() As String
            Get
                Return Me.secGUIDField
            End Get
            Set
                Me.secGUIDField = value
            End Set
        End Property

        Public Property MemberID() As String
            Get
                Return Me.memberIDField
            End Get
            Set
                Me.memberIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The bytes travel as base64 text. A value of Nothing leaves the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property PasswordHash() As Byte()
            Get
                Return Me.passwordHashField
            End Get
            Set
                Me.passwordHashField = value
            End Set
        End Property

        Public Property CompanyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the outcome of one background call. Result is meaningful only when Error is Nothing
    ''' and Cancelled is False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ProcessClientActionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the response values exactly as the base class supplied them. Element 0 is the
        ''' operation's return value.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to this assembly, where only the client's completion handler
        ''' creates these.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, with the original error as the inner
                ' exception. That way results are read only after a completed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Mirrors ProcessClientActionCompletedEventArgs for ProcessMspApiAction, with the same rule
    ''' that Result throws after a failed or cancelled call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ProcessMspApiActionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' The check runs before indexing, so a failed call's results array is never read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Mirrors the other event argument classes, with a string Result holding the token returned by
    ''' GetToken.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTokenCompletedEventArgs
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
    ''' Same shape as the other event argument classes, but Result is Boolean.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExternalAuthenticationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False here rather than throwing, so an empty
                ' success is indistinguishable from a False answer.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for ProcessClientActionCompleted. The sender is the client instance that
    ''' started the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub ProcessClientActionCompletedEventHandler(ByVal sender As Object, ByVal e As ProcessClientActionCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for ProcessMspApiActionCompleted, receiving the client instance and its
    ''' completion arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub ProcessMspApiActionCompletedEventHandler(ByVal sender As Object, ByVal e As ProcessMspApiActionCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for GetTokenCompleted. The token is read from e.Result once the call has
    ''' succeeded.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub GetTokenCompletedEventHandler(ByVal sender As Object, ByVal e As GetTokenCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for ExternalAuthenticationCompleted. e.Result gives the Boolean answer or
    ''' throws if the call failed or was cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub ExternalAuthenticationCompletedEventHandler(ByVal sender As Object, ByVal e As ExternalAuthenticationCompletedEventArgs)

End Namespace

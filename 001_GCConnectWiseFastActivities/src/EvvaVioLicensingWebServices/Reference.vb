' Calls a single remote SOAP operation, RegisterProduct, either as a blocking call or as an
' event-based asynchronous call. The constructor reads the endpoint address from application
' settings. A localhost endpoint on port 1024 or above gets default credentials turned on
' automatically. The shadowed Url and UseDefaultCredentials properties work together so that those
' automatic credentials are turned off when the address later moves to a non-local host, unless
' credentials were chosen explicitly. Asynchronous calls finish through a cached callback, which
' wraps the base results in RegisterProductCompletedEventArgs and raises RegisterProductCompleted.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace EvvaVioLicensingWebServices

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Created on the first asynchronous call and reused by every later one, so each call does
        ''' not allocate a new delegate.
        ''' </summary>
        Private RegisterProductOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False only when credentials were switched on by the local-endpoint rule; the Url setter
        ''' resets credentials only while this stays False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.GC_ConnectWise_FastActivities_com_evvavio_licensing_Service
            ' For example, host localhost with port 8080 counts as local, while the same host on
            ' port 80 does not, because 80 is below 1024.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the choice is treated as explicit, so later Url changes
                ' leave credentials untouched.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The check reads MyBase.Url before the new value is stored, so it compares the
                ' old address with the new one. Credentials are cleared only when moving from an
                ' automatically credentialed local address to a non-local one.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even False, marks the choice as explicit and shields it from the
                ' Url setter.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event RegisterProductCompleted As RegisterProductCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterProduct(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String) As Boolean
            ' The six arguments are sent in the order the operation declares them, and element 0
            ' of the reply holds the returned value.
            Dim results() As Object = Me.Invoke("RegisterProduct", New Object() {sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub RegisterProductAsync(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String)
            ' Uses Nothing as the user state, so no caller token is attached to this call.
            Me.RegisterProductAsync(sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, Nothing)
        End Sub

        Public Overloads Sub RegisterProductAsync(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal userState As Object)
            If (Me.RegisterProductOperationCompleted Is Nothing) Then
                Me.RegisterProductOperationCompleted = AddressOf Me.OnRegisterProductOperationCompleted
            End If
            ' The request runs off the calling thread. Its completion reaches
            ' OnRegisterProductOperationCompleted with the given userState, and CancelAsync can
            ' use that userState to target this call.
            Me.InvokeAsync("RegisterProduct", New Object() {sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword}, Me.RegisterProductOperationCompleted, userState)
        End Sub

        Private Sub OnRegisterProductOperationCompleted(ByVal arg As Object)
            ' With no subscriber the completion is dropped, including any error it carries.
            If (Not (Me.RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterProductCompleted(Me, New RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base class, which cancels the pending call started with the same
        ''' userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing address counts as not local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A malformed address makes the Uri constructor throw, and that exception comes out of
            ' the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Element 0 of this array is the Boolean reply from the service.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows the stored error, or throws if the call was cancelled, before the
                ' results are touched, so a failed call never yields a value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The handler's sender is the Service instance that raised RegisterProductCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterProductCompletedEventArgs)

End Namespace

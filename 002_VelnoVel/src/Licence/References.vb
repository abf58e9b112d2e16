' Wraps a SOAP licence web service. The Licence class sends each of its four operations either
' synchronously through Invoke or asynchronously through InvokeAsync, and each reply is turned
' into a FingerPrint. An asynchronous call finishes in a per-operation callback, which wraps the
' framework's InvokeCompletedEventArgs in a typed event-args object and raises the matching
' Completed event. The service address is read from application settings at construction. The Url
' and UseDefaultCredentials overrides share one flag, so default credentials turned on for a
' localhost endpoint are dropped when the address moves elsewhere, unless the caller chose them.
Namespace Licence
    
    ''' <summary>
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync, the protected CancelAsync, and the Url
    ''' and credential handling that the members below build on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Licence
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these callback fields is created on the first asynchronous call of its operation
        ''' and then kept, so repeated calls reuse one delegate, which routes to the matching
        ''' On...OperationCompleted method.
        ''' </summary>
        Private LicenceRegisterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LicenceValidatorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LiberateLicenceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTtrialLicenceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the starting endpoint is not
        ''' local. While it is false, the Url setter may switch default credentials off on leaving a
        ''' localhost address.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below rather than the base
            ' property, so the credential rule applies here too.
            Me.Url = Global.VelnoVel.My.MySettings.Default.VelnoVel_Licence_Licence
            ' For a localhost endpoint on port 1024 or above, default credentials are turned on
            ' automatically rather than as the caller's choice.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must follow the line above, because the shadowed UseDefaultCredentials
                ' setter has just marked the flag true. Resetting it here is what lets a later Url
                ' change to another host clear these credentials again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other address the flag is set true, so later Url changes leave the
                ' credential setting alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the endpoint starts on localhost port 8080 with credentials turned on
                ' by the constructor, and Url is then set to a remote host, so default credentials
                ' are cleared. Had the caller set UseDefaultCredentials, or had the old address
                ' been localhost on port 80, they would stay as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly so that the explicit-choice flag stays false.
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
                ' Marks the setting as the caller's own, so the Url setter no longer overrides it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised only by its On...OperationCompleted method, after the
        ''' asynchronous call succeeds, fails or is cancelled.
        ''' </summary>
        Public Event LicenceRegisterCompleted As LicenceRegisterCompletedEventHandler
        
        Public Event LicenceValidatorCompleted As LicenceValidatorCompletedEventHandler
        
        Public Event LiberateLicenceCompleted As LiberateLicenceCompletedEventHandler
        
        Public Event GetTtrialLicenceCompleted As GetTtrialLicenceCompletedEventHandler
        
        ''' <summary>
        ''' Invoke blocks until the reply arrives and throws on a SOAP fault or a transport error.
        ''' The reply's return value is the first element of the results array, cast to FingerPrint.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LicenceRegister", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicenceRegister(ByVal licence As String, ByVal pcUniqueidentifier As String) As FingerPrint
            ' Invoke matches the values in the object array to this method's parameters by
            ' position, so their order must stay the same as the parameter list.
            Dim results() As Object = Me.Invoke("LicenceRegister", New Object() {licence, pcUniqueidentifier})
            Return CType(results(0),FingerPrint)
        End Function
        
        Public Overloads Sub LicenceRegisterAsync(ByVal licence As String, ByVal pcUniqueidentifier As String)
            Me.LicenceRegisterAsync(licence, pcUniqueidentifier, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is passed to InvokeAsync unchanged and comes back in the event args. It is
        ''' also the key CancelAsync uses to find this call.
        ''' </summary>
        Public Overloads Sub LicenceRegisterAsync(ByVal licence As String, ByVal pcUniqueidentifier As String, ByVal userState As Object)
            If (Me.LicenceRegisterOperationCompleted Is Nothing) Then
                Me.LicenceRegisterOperationCompleted = AddressOf Me.OnLicenceRegisterOperationCompleted
            End If
            Me.InvokeAsync("LicenceRegister", New Object() {licence, pcUniqueidentifier}, Me.LicenceRegisterOperationCompleted, userState)
        End Sub
        
        Private Sub OnLicenceRegisterOperationCompleted(ByVal arg As Object)
            ' LicenceRegisterCompletedEvent is the hidden field behind the event. Testing it skips
            ' building event args when no handler is attached.
            If (Not (Me.LicenceRegisterCompletedEvent) Is Nothing) Then
                ' InvokeAsync delivers an InvokeCompletedEventArgs. Its Results, Error, Cancelled
                ' and UserState are passed into the typed args, so handlers read Result as a
                ' FingerPrint.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LicenceRegisterCompleted(Me, New LicenceRegisterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as LicenceRegister, but it sends a licence hash instead of a licence.
        ''' The result is again results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LicenceValidator", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicenceValidator(ByVal licenceHash As String, ByVal pcUniqueidentifier As String) As FingerPrint
            Dim results() As Object = Me.Invoke("LicenceValidator", New Object() {licenceHash, pcUniqueidentifier})
            Return CType(results(0),FingerPrint)
        End Function
        
        Public Overloads Sub LicenceValidatorAsync(ByVal licenceHash As String, ByVal pcUniqueidentifier As String)
            Me.LicenceValidatorAsync(licenceHash, pcUniqueidentifier, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as LicenceRegisterAsync: the callback is created lazily, then the call is
        ''' queued with the caller's state.
        ''' </summary>
        Public Overloads Sub LicenceValidatorAsync(ByVal licenceHash As String, ByVal pcUniqueidentifier As String, ByVal userState As Object)
            If (Me.LicenceValidatorOperationCompleted Is Nothing) Then
                Me.LicenceValidatorOperationCompleted = AddressOf Me.OnLicenceValidatorOperationCompleted
            End If
            Me.InvokeAsync("LicenceValidator", New Object() {licenceHash, pcUniqueidentifier}, Me.LicenceValidatorOperationCompleted, userState)
        End Sub
        
        Private Sub OnLicenceValidatorOperationCompleted(ByVal arg As Object)
            ' Raises nothing and builds no args when no handler is attached.
            If (Not (Me.LicenceValidatorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LicenceValidatorCompleted(Me, New LicenceValidatorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as LicenceValidator, sent under a different SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LiberateLicence", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LiberateLicence(ByVal licenceHash As String, ByVal pcUniqueidentifier As String) As FingerPrint
            Dim results() As Object = Me.Invoke("LiberateLicence", New Object() {licenceHash, pcUniqueidentifier})
            Return CType(results(0),FingerPrint)
        End Function
        
        Public Overloads Sub LiberateLicenceAsync(ByVal licenceHash As String, ByVal pcUniqueidentifier As String)
            Me.LiberateLicenceAsync(licenceHash, pcUniqueidentifier, Nothing)
        End Sub
        
        Public Overloads Sub LiberateLicenceAsync(ByVal licenceHash As String, ByVal pcUniqueidentifier As String, ByVal userState As Object)
            If (Me.LiberateLicenceOperationCompleted Is Nothing) Then
                Me.LiberateLicenceOperationCompleted = AddressOf Me.OnLiberateLicenceOperationCompleted
            End If
            Me.InvokeAsync("LiberateLicence", New Object() {licenceHash, pcUniqueidentifier}, Me.LiberateLicenceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same conversion as the other completion methods: untyped InvokeCompletedEventArgs in,
        ''' typed args out.
        ''' </summary>
        Private Sub OnLiberateLicenceOperationCompleted(ByVal arg As Object)
            If (Not (Me.LiberateLicenceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LiberateLicenceCompleted(Me, New LiberateLicenceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends five strings in parameter order; the parameter names are used as they stand. The
        ''' reply is read from results(0) like the other operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTtrialLicence", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTtrialLicence(ByVal firtsName As String, ByVal lastName As String, ByVal telephone As String, ByVal email As String, ByVal pcUniqueidentifier As String) As FingerPrint
            Dim results() As Object = Me.Invoke("GetTtrialLicence", New Object() {firtsName, lastName, telephone, email, pcUniqueidentifier})
            Return CType(results(0),FingerPrint)
        End Function
        
        Public Overloads Sub GetTtrialLicenceAsync(ByVal firtsName As String, ByVal lastName As String, ByVal telephone As String, ByVal email As String, ByVal pcUniqueidentifier As String)
            Me.GetTtrialLicenceAsync(firtsName, lastName, telephone, email, pcUniqueidentifier, Nothing)
        End Sub
        
        ''' <summary>
        ''' The object array passed to InvokeAsync must list the five values in the same order as
        ''' the synchronous method's parameters.
        ''' </summary>
        Public Overloads Sub GetTtrialLicenceAsync(ByVal firtsName As String, ByVal lastName As String, ByVal telephone As String, ByVal email As String, ByVal pcUniqueidentifier As String, ByVal userState As Object)
            If (Me.GetTtrialLicenceOperationCompleted Is Nothing) Then
                Me.GetTtrialLicenceOperationCompleted = AddressOf Me.OnGetTtrialLicenceOperationCompleted
            End If
            Me.InvokeAsync("GetTtrialLicence", New Object() {firtsName, lastName, telephone, email, pcUniqueidentifier}, Me.GetTtrialLicenceOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTtrialLicenceOperationCompleted(ByVal arg As Object)
            ' Same guard as the other completion methods: no handler, no args object.
            If (Not (Me.GetTtrialLicenceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTtrialLicenceCompleted(Me, New GetTtrialLicenceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Makes the base class's protected cancel call public. Passing the userState given to an
        ''' ...Async call cancels that call, and its Completed event then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' An address counts as local when its host equals localHost, ignoring case, and its port
        ''' is 1024 or above. Example: localhost on port 8080 gives true; localhost on port 80, or
        ''' any remote host, gives false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' Nothing or empty returns false before parsing. Other text that isn't an absolute URI
            ' makes the Uri constructor throw.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Data carrier that the XmlSerializer fills from each operation's reply. The XmlType namespace
    ''' must match the service's, so that reply elements map onto these properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FingerPrint
        
        ''' <summary>
        ''' These fields back the three public properties, which are plain get/set pairs with no
        ''' checks.
        ''' </summary>
        Private validField As Boolean
        
        Private messageField As String
        
        Private licenceHashField As String
        
        Public Property Valid() As Boolean
            Get
                Return Me.validField
            End Get
            Set
                Me.validField = value
            End Set
        End Property
        
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        Public Property LicenceHash() As String
            Get
                Return Me.licenceHashField
            End Get
            Set
                Me.licenceHashField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signatures for the Completed events; e carries the typed result along with the
    ''' error, cancellation and state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub LicenceRegisterCompletedEventHandler(ByVal sender As Object, ByVal e As LicenceRegisterCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub LicenceValidatorCompletedEventHandler(ByVal sender As Object, ByVal e As LicenceValidatorCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub LiberateLicenceCompletedEventHandler(ByVal sender As Object, ByVal e As LiberateLicenceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetTtrialLicenceCompletedEventHandler(ByVal sender As Object, ByVal e As GetTtrialLicenceCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for LicenceRegisterAsync; the base class holds the error, the
    ''' cancelled flag and the user state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LicenceRegisterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the raw reply array; nothing is read from it until Result is asked for.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As FingerPrint
            Get
                ' Throws when the call failed (wrapping its error) or was cancelled, so Result
                ' only ever returns a value from a successful reply, taken from the first entry of
                ' the reply array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FingerPrint)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as LicenceRegisterCompletedEventArgs, used by LicenceValidatorAsync.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LicenceValidatorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As FingerPrint
            Get
                ' Reading Result after a failed or cancelled call throws instead of returning
                ' Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FingerPrint)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape again, used by LiberateLicenceAsync.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LiberateLicenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As FingerPrint
            Get
                ' The same rule applies: an error or cancellation surfaces as an exception here.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FingerPrint)
            End Get
        End Property
    End Class
    
End Namespace

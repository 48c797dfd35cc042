Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DMS
    
    ''' <summary>
    ''' This is the SOAP client proxy for every DMS operation. Each call sends the AuthHeaderValue
    ''' header. The XmlInclude entries let the serializer handle the two derived types
    ''' WCDTOBaseOfInt32 and WCDTOBaseOfInt64, which would otherwise be rejected when they appear
    ''' where their base type is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://WincarWS/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WCDTOBaseOfInt32)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WCDTOBaseOfInt64))>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' This holds the login header. It is read when each call is made, so it must be set before
        ''' the first request, and a change applies to later calls only.
        ''' </summary>
        Private authHeaderValueField As AuthHeader
        
        ''' <summary>
        ''' Holds the completion callback that UpdateCustomerAsync hands to InvokeAsync. It stays
        ''' Nothing until the first async UpdateCustomer call. After that it points at
        ''' OnUpdateCustomerOperationCompleted for the life of this proxy, so later calls reuse the
        ''' same delegate instead of creating a new one each time.
        ''' </summary>
        Private UpdateCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for UpdateDossier completions, filled the first time UpdateDossierAsync
        ''' runs. Each operation has its own slot and its own On...Completed method, so a finished
        ''' dossier update can only raise UpdateDossierCompleted and never another operation's
        ''' event.
        ''' </summary>
        Private UpdateDossierOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for GetCustomersToDownload. It is filled on the first
        ''' GetCustomersToDownloadAsync call and then shared by every later call of that operation
        ''' on this instance.
        ''' </summary>
        Private GetCustomersToDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for GetDossiersToDownload. It follows the same lazy, once-per-instance
        ''' setup as the customer download slot above.
        ''' </summary>
        Private GetDossiersToDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for SetCustomerDownloaded completions. It is built on first use by
        ''' SetCustomerDownloadedAsync.
        ''' </summary>
        Private SetCustomerDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for SetDossierDownloaded completions. It is built on first use by
        ''' SetDossierDownloadedAsync.
        ''' </summary>
        Private SetDossierDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for SendCustomersList. GetDMS_User has no slot, event or Async method in
        ''' this class, so it can only be called as a blocking request.
        ''' </summary>
        Private SendCustomersListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records who decided the credential setting. False means default credentials were
        ''' switched on by the constructor only because the endpoint was local, so the Url setter
        ''' may switch them off again. True means a caller set UseDefaultCredentials, or the
        ''' endpoint was already remote at construction, and the Url setter then leaves credentials
        ''' alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds the proxy against the endpoint held in application settings and chooses the
        ''' credential mode from it. Trace: a setting on localhost port 8080 ends with
        ''' UseDefaultCredentials True and the flag False. Any remote setting leaves
        ''' UseDefaultCredentials at the base default and ends with the flag True.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first, so the protocol object, with its own default Url,
            ' Timeout and UseDefaultCredentials of False, exists before this constructor changes
            ' any of them.
            MyBase.New
            ' The endpoint comes from application settings. This assignment goes through the
            ' shadowed Url setter. MyBase.Url is still empty at this point, so that setter does
            ' not change any credentials.
            Me.Url = My.MySettings.Default.wcDMSWebcar_DMSServices
            ' This reads back through the shadowed Url getter, so it tests the value just stored
            ' in the base. During that assignment the setter's AndAlso chain stopped at the empty
            ' old URL and never parsed the new value, which makes this the first place the setting
            ' goes through System.Uri.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must stay after the previous line. That assignment goes through the
                ' shadowed UseDefaultCredentials setter, which marks the flag as explicit.
                ' Resetting it here records that default credentials were switched on only because
                ' the URL is local, so a later change to a remote URL can switch them off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a remote endpoint at construction, a True flag makes the Url setter's
                ' second test fail from now on. A later move to localhost and back to a remote
                ' host therefore never touches credentials unless a caller set them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Every web method's SoapHeader attribute names this property by its string name, and the
        ''' runtime reads it by reflection each time a request is built. A value assigned here
        ''' affects the next request, whether it is sent by a blocking call or an Async call. The
        ''' header attributes give no direction, so the header goes out with requests and nothing is
        ''' written back into this property from responses.
        ''' </summary>
        Public Property AuthHeaderValue() As AuthHeader
            Get
                Return Me.authHeaderValueField
            End Get
            Set
                ' Only the reference is stored, not a copy. Changing Username or Password on the
                ' same AuthHeader object later still changes what the following requests carry.
                Me.authHeaderValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' There is no separate URL field in this class. Storage stays in MyBase.Url, so the
        ''' shadowed and base views always return the same string, and only the setter adds
        ''' behaviour.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when the URL moves from a local service to
                ' a non-local one and no caller has set UseDefaultCredentials itself. This way,
                ' credentials enabled only because the service was local do not follow the client
                ' to a remote host. The test reads the old URL, so it must run before the
                ' assignment below.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This is the only place outside the constructor that changes credentials, and
                    ' it can only switch them off. Moving from a remote URL to localhost never
                    ' switches default credentials on. Trace: built on localhost:8080 with the
                    ' flag False, then set to a remote host, credentials become False. Setting
                    ' localhost:8080 again leaves them False, because the old URL was remote.
                    ' AndAlso also means the new value is parsed only when the first two tests
                    ' pass.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter passes straight through to the base, and this class keeps no copy of the
        ''' credential setting. Only the setter differs, by also recording that the choice was
        ''' explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once a caller sets this, later Url changes leave the credential setting alone.
                ' These members are Shadows, so code that holds the object as
                ' SoapHttpClientProtocol skips this logic.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by OnUpdateCustomerOperationCompleted once for each UpdateCustomerAsync call that
        ''' completes, whether it succeeded, failed or was cancelled. The handler list is read at
        ''' completion time, so a handler attached after the call started still receives the result.
        ''' </summary>
        Public Event UpdateCustomerCompleted As UpdateCustomerCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per completed UpdateDossierAsync call. Its arguments expose the same
        ''' DMSUpdateResult type as the customer update.
        ''' </summary>
        Public Event UpdateDossierCompleted As UpdateDossierCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per completed GetCustomersToDownloadAsync call, through
        ''' OnGetCustomersToDownloadOperationCompleted.
        ''' </summary>
        Public Event GetCustomersToDownloadCompleted As GetCustomersToDownloadCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per completed GetDossiersToDownloadAsync call, through
        ''' OnGetDossiersToDownloadOperationCompleted.
        ''' </summary>
        Public Event GetDossiersToDownloadCompleted As GetDossiersToDownloadCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per completed SetCustomerDownloadedAsync call.
        ''' </summary>
        Public Event SetCustomerDownloadedCompleted As SetCustomerDownloadedCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per completed SetDossierDownloadedAsync call.
        ''' </summary>
        Public Event SetDossierDownloadedCompleted As SetDossierDownloadedCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per completed SendCustomersListAsync call.
        ''' </summary>
        Public Event SendCustomersListCompleted As SendCustomersListCompletedEventHandler
        
        ''' <summary>
        ''' With the wrapped literal style, the parameter names Cliente and wincarLicenseCode become
        ''' the XML element names on the wire. Renaming them changes the request the service
        ''' receives. The header attribute names the AuthHeaderValue property as a string, so
        ''' renaming that property breaks every method that uses it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/UpdateCustomer", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCustomer(ByVal Cliente As CustomerWCDTO, ByVal wincarLicenseCode As Integer) As DMSUpdateResult
            ' Invoke finds the web method by this name, and it maps the array to the parameters by
            ' position. The order must match the signature. results(0) holds the return value.
            Dim results() As Object = Me.Invoke("UpdateCustomer", New Object() {Cliente, wincarLicenseCode})
            ' Invoke blocks until the response arrives, and a SOAP fault comes back as an
            ' exception thrown before this line. If the response has no return element, results(0)
            ' is Nothing and so is the returned DMSUpdateResult, so callers must test for Nothing
            ' before reading ErrorCode.
            Return CType(results(0),DMSUpdateResult)
        End Function
        
        ''' <summary>
        ''' Shortcut overload that forwards Nothing as the state. A Completed handler then sees
        ''' UserState as Nothing and cannot tell this call apart from another started the same way.
        ''' </summary>
        Public Overloads Sub UpdateCustomerAsync(ByVal Cliente As CustomerWCDTO, ByVal wincarLicenseCode As Integer)
            Me.UpdateCustomerAsync(Cliente, wincarLicenseCode, Nothing)
        End Sub
        
        Public Overloads Sub UpdateCustomerAsync(ByVal Cliente As CustomerWCDTO, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            ' The callback delegate is built once, on the first async call, and reused by every
            ' later call of this operation.
            If (Me.UpdateCustomerOperationCompleted Is Nothing) Then
                Me.UpdateCustomerOperationCompleted = AddressOf Me.OnUpdateCustomerOperationCompleted
            End If
            ' Completion is posted through the synchronization context captured here. When the
            ' call is started on the Windows Forms UI thread, the Completed event is raised on
            ' that thread. Each pending call needs its own userState. A state object that is still
            ' in use by a pending call is rejected, and CancelAsync identifies the call by that
            ' state.
            Me.InvokeAsync("UpdateCustomer", New Object() {Cliente, wincarLicenseCode}, Me.UpdateCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateCustomerOperationCompleted(ByVal arg As Object)
            ' UpdateCustomerCompletedEvent is the backing field Visual Basic creates for the
            ' event. It is Nothing when no handler is attached, and in that case the result is
            ' silently discarded. When the call failed or was cancelled, Error or Cancelled is set
            ' on the arguments passed along.
            If (Not (Me.UpdateCustomerCompletedEvent) Is Nothing) Then
                ' The cast relies on InvokeAsync passing InvokeCompletedEventArgs to this
                ' callback. Any other argument type would throw InvalidCastException here, on the
                ' context thread.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed on unchanged. UpdateCustomerCompletedEventArgs
                ' reads slot 0 only when Result is accessed, and checks Error and Cancelled first,
                ' so a failed call never has its array indexed.
                RaiseEvent UpdateCustomerCompleted(Me, New UpdateCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument of the method attribute is sent as the SOAPAction HTTP header of the
        ''' request. Like the other operations, it must keep matching the service's action string
        ''' for UpdateDossier.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/UpdateDossier", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDossier(ByVal Pratica As DossierWCDTO, ByVal wincarLicenseCode As Integer, ByVal toDelete As Boolean) As DMSUpdateResult
            ' The array order must stay Pratica, licence code, toDelete, in the same order as the
            ' signature above.
            Dim results() As Object = Me.Invoke("UpdateDossier", New Object() {Pratica, wincarLicenseCode, toDelete})
            ' DMSUpdateResult carries hasBeenDeleted next to the toDelete flag sent here. Nothing
            ' in this class links the two, so callers read the flag from the result rather than
            ' assume it follows toDelete.
            Return CType(results(0),DMSUpdateResult)
        End Function
        
        Public Overloads Sub UpdateDossierAsync(ByVal Pratica As DossierWCDTO, ByVal wincarLicenseCode As Integer, ByVal toDelete As Boolean)
            Me.UpdateDossierAsync(Pratica, wincarLicenseCode, toDelete, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback and userState rules as UpdateCustomerAsync. Only a new array of the
        ''' three arguments is built here. The DossierWCDTO itself is not copied, so the object
        ''' passed is the one that gets serialized.
        ''' </summary>
        Public Overloads Sub UpdateDossierAsync(ByVal Pratica As DossierWCDTO, ByVal wincarLicenseCode As Integer, ByVal toDelete As Boolean, ByVal userState As Object)
            If (Me.UpdateDossierOperationCompleted Is Nothing) Then
                Me.UpdateDossierOperationCompleted = AddressOf Me.OnUpdateDossierOperationCompleted
            End If
            Me.InvokeAsync("UpdateDossier", New Object() {Pratica, wincarLicenseCode, toDelete}, Me.UpdateDossierOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDossierOperationCompleted(ByVal arg As Object)
            ' Same guard as the customer update: when no handler is attached, no cast is done and
            ' nothing is raised.
            If (Not (Me.UpdateDossierCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array goes into UpdateDossierCompletedEventArgs untouched. Its
                ' Result property does the error check and the cast to DMSUpdateResult.
                RaiseEvent UpdateDossierCompleted(Me, New UpdateDossierCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This sends the same header as the other methods. Only the order of the attributes
        ''' differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/GetCustomersToDownload", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetCustomersToDownload(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long) As DMSDownloadResult
            ' The Integer licence code and the Long eServiceId travel as two separate elements in
            ' this order. An Integer argument given for eServiceId is widened to Long at the call,
            ' before it is boxed into the array.
            Dim results() As Object = Me.Invoke("GetCustomersToDownload", New Object() {wincarLicenseCode, eServiceId})
            ' The result type is shared with GetDossiersToDownload, so it carries both
            ' CustomerList and DossierList. This method does not inspect either list, and either
            ' may be Nothing.
            Return CType(results(0),DMSDownloadResult)
        End Function
        
        Public Overloads Sub GetCustomersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long)
            Me.GetCustomersToDownloadAsync(wincarLicenseCode, eServiceId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same callback pattern as the other Async methods. The two values are boxed into a fresh
        ''' array at this point, so later changes to the caller's variables do not alter this
        ''' request.
        ''' </summary>
        Public Overloads Sub GetCustomersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long, ByVal userState As Object)
            If (Me.GetCustomersToDownloadOperationCompleted Is Nothing) Then
                Me.GetCustomersToDownloadOperationCompleted = AddressOf Me.OnGetCustomersToDownloadOperationCompleted
            End If
            Me.InvokeAsync("GetCustomersToDownload", New Object() {wincarLicenseCode, eServiceId}, Me.GetCustomersToDownloadOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomersToDownloadOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the finished download result is dropped without a cast.
            If (Not (Me.GetCustomersToDownloadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomersToDownloadCompleted(Me, New GetCustomersToDownloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/GetDossiersToDownload", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDossiersToDownload(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long) As DMSDownloadResult
            ' The parameters are identical to GetCustomersToDownload, and only the operation name
            ' string differs. Swapping the two names would call the other web method with
            ' arguments that still look valid, and nothing here would report it.
            Dim results() As Object = Me.Invoke("GetDossiersToDownload", New Object() {wincarLicenseCode, eServiceId})
            Return CType(results(0),DMSDownloadResult)
        End Function
        
        Public Overloads Sub GetDossiersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long)
            Me.GetDossiersToDownloadAsync(wincarLicenseCode, eServiceId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback setup as the customer download. Concurrent dossier and customer
        ''' downloads use separate slots and events, so their completions do not mix.
        ''' </summary>
        Public Overloads Sub GetDossiersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long, ByVal userState As Object)
            If (Me.GetDossiersToDownloadOperationCompleted Is Nothing) Then
                Me.GetDossiersToDownloadOperationCompleted = AddressOf Me.OnGetDossiersToDownloadOperationCompleted
            End If
            Me.InvokeAsync("GetDossiersToDownload", New Object() {wincarLicenseCode, eServiceId}, Me.GetDossiersToDownloadOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDossiersToDownloadOperationCompleted(ByVal arg As Object)
            ' Same no-handler guard as the other completion methods.
            If (Not (Me.GetDossiersToDownloadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDossiersToDownloadCompleted(Me, New GetDossiersToDownloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/SetCustomerDownloaded", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCustomerDownloaded(ByVal customerId As Integer, ByVal wincarLicenseCode As Integer) As DMSResult
            ' Here the record Id comes first and the licence code second, which is the reverse of
            ' the download methods, where the licence code leads. The array order must follow this
            ' signature and not the one of the neighbouring methods.
            Dim results() As Object = Me.Invoke("SetCustomerDownloaded", New Object() {customerId, wincarLicenseCode})
            ' The declared type is the base DMSResult. Because DMSResult lists its subclasses in
            ' XmlInclude, the object returned can still be one of them, so a caller that needs
            ' more than ErrorCode and Message must test its run-time type.
            Return CType(results(0),DMSResult)
        End Function
        
        Public Overloads Sub SetCustomerDownloadedAsync(ByVal customerId As Integer, ByVal wincarLicenseCode As Integer)
            Me.SetCustomerDownloadedAsync(customerId, wincarLicenseCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback and userState rules as the other Async methods.
        ''' </summary>
        Public Overloads Sub SetCustomerDownloadedAsync(ByVal customerId As Integer, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            If (Me.SetCustomerDownloadedOperationCompleted Is Nothing) Then
                Me.SetCustomerDownloadedOperationCompleted = AddressOf Me.OnSetCustomerDownloadedOperationCompleted
            End If
            Me.InvokeAsync("SetCustomerDownloaded", New Object() {customerId, wincarLicenseCode}, Me.SetCustomerDownloadedOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetCustomerDownloadedOperationCompleted(ByVal arg As Object)
            ' No handler attached means no cast and no event for this completion.
            If (Not (Me.SetCustomerDownloadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCustomerDownloadedCompleted(Me, New SetCustomerDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/SetDossierDownloaded", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetDossierDownloaded(ByVal dossierId As Integer, ByVal wincarLicenseCode As Integer) As DMSResult
            ' Same argument order as SetCustomerDownloaded: record Id first, licence code second.
            ' The result is again the base DMSResult.
            Dim results() As Object = Me.Invoke("SetDossierDownloaded", New Object() {dossierId, wincarLicenseCode})
            Return CType(results(0),DMSResult)
        End Function
        
        Public Overloads Sub SetDossierDownloadedAsync(ByVal dossierId As Integer, ByVal wincarLicenseCode As Integer)
            Me.SetDossierDownloadedAsync(dossierId, wincarLicenseCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same callback pattern as SetCustomerDownloadedAsync, with its own slot and event.
        ''' </summary>
        Public Overloads Sub SetDossierDownloadedAsync(ByVal dossierId As Integer, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            If (Me.SetDossierDownloadedOperationCompleted Is Nothing) Then
                Me.SetDossierDownloadedOperationCompleted = AddressOf Me.OnSetDossierDownloadedOperationCompleted
            End If
            Me.InvokeAsync("SetDossierDownloaded", New Object() {dossierId, wincarLicenseCode}, Me.SetDossierDownloadedOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetDossierDownloadedOperationCompleted(ByVal arg As Object)
            ' Same no-handler guard as the other completion methods.
            If (Not (Me.SetDossierDownloadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetDossierDownloadedCompleted(Me, New SetDossierDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/SendCustomersList", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendCustomersList(ByVal wincarCustomerList As DataTable, ByVal wincarLicenseCode As Integer) As DMSLoadNewCustomersResult
            ' The DataTable is written through its own XML serialization support, with its schema
            ' included. The table therefore needs a non-empty TableName, or serialization fails
            ' before anything is sent.
            Dim results() As Object = Me.Invoke("SendCustomersList", New Object() {wincarCustomerList, wincarLicenseCode})
            ' WebcarCustomerCodeList in the result is a String array and is Nothing when the
            ' response lacks it. Nothing here ties its entries to particular rows of the table
            ' that was sent.
            Return CType(results(0),DMSLoadNewCustomersResult)
        End Function
        
        Public Overloads Sub SendCustomersListAsync(ByVal wincarCustomerList As DataTable, ByVal wincarLicenseCode As Integer)
            Me.SendCustomersListAsync(wincarCustomerList, wincarLicenseCode, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback setup as the other Async methods. The DataTable is placed in the
        ''' array by reference and is not copied.
        ''' </summary>
        Public Overloads Sub SendCustomersListAsync(ByVal wincarCustomerList As DataTable, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            If (Me.SendCustomersListOperationCompleted Is Nothing) Then
                Me.SendCustomersListOperationCompleted = AddressOf Me.OnSendCustomersListOperationCompleted
            End If
            Me.InvokeAsync("SendCustomersList", New Object() {wincarCustomerList, wincarLicenseCode}, Me.SendCustomersListOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendCustomersListOperationCompleted(ByVal arg As Object)
            ' Same no-handler guard as the other completion methods.
            If (Not (Me.SendCustomersListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendCustomersListCompleted(Me, New SendCustomersListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/GetDMS_User", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDMS_User(ByVal wincarLicenseCode As Integer) As String
            ' Only the licence code goes in the body. The AuthHeader still goes with the request,
            ' as for every other method here.
            Dim results() As Object = Me.Invoke("GetDMS_User", New Object() {wincarLicenseCode})
            ' A missing or nil return element gives Nothing, while an empty element gives an empty
            ' string. Callers that test only one of the two will mishandle the other.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This cancels only the pending async call started with this same userState. A call
        ''' started with Nothing as its state cannot be singled out.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' HttpWebClientProtocol declares CancelAsync as Protected, so this Public wrapper is
            ' how outside code reaches it. A cancelled call still completes through its
            ' On...OperationCompleted method, with Cancelled set on the arguments.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Only a URL whose host is localhost (any letter case) and whose port is 1024 or higher
        ''' counts as local. For example, localhost on port 8080 is local, but localhost on port 80
        ''' and any other host on port 8080 are not. Nothing is treated as remote before parsing.
        ''' Any other string goes to System.Uri, which throws on a relative or malformed value, so a
        ''' bad setting fails here, before any call is made.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the empty string both count as remote without ever reaching System.Uri.
            ' The Url setter relies on this the first time it runs, while the base URL is still
            ' empty.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri supplies the scheme's default port when the string names none. A
            ' localhost URL without a port is therefore tested as port 80 for http, or 443 for
            ' https, and fails the check below.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' This is the login header sent with every call. It travels as its own SOAP header element,
    ''' separate from the body, in the service namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://WincarWS/", IsNullable:=false)>  _
    Public Class AuthHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Written as the Username element inside the header element. Nothing leaves the element
        ''' out.
        ''' </summary>
        Private usernameField As String
        
        ''' <summary>
        ''' Sent the same way as Username, as a plain element value inside the header. Nothing in
        ''' this class transforms it before it is written.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Backing array for AnyAttr. When it is Nothing, the header element is written with no
        ''' extra attributes.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Attributes on the header element that have no matching property are collected here
        ''' instead of being lost.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' This is the base result for every operation. The XmlInclude entries are needed for a
    ''' response element typed as DMSResult to carry one of these subclasses. A new subclass must be
    ''' added here as well.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DMSLoadNewCustomersResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DMSUpdateResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DMSDownloadResult))>  _
    Public Class DMSResult
        
        Private errorCodeField As Integer
        
        ''' <summary>
        ''' Backing store for Message. Nothing in this type checks that Message and ErrorCode agree
        ''' with each other.
        ''' </summary>
        Private messageField As String
        
        ''' <summary>
        ''' This is 0 when the response has no ErrorCode element, because that is the Integer
        ''' default. Message is Nothing in the same case.
        ''' </summary>
        Public Property ErrorCode() As Integer
            Get
                Return Me.errorCodeField
            End Get
            Set
                Me.errorCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing when the response omits the element. A non-zero ErrorCode does not by itself
        ''' ensure that a Message was sent.
        ''' </summary>
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result of SendCustomersList. It inherits ErrorCode and Message from DMSResult, and because
    ''' DMSResult lists it in XmlInclude it can also arrive where only a DMSResult is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DMSLoadNewCustomersResult
        Inherits DMSResult
        
        ''' <summary>
        ''' Like the download lists, this is Nothing when the response has no list element.
        ''' </summary>
        Private webcarCustomerCodeListField() As String
        
        ''' <summary>
        ''' Written as a wrapper element with one child per string. Nothing leaves the element out,
        ''' while an empty array writes an empty wrapper, so the two produce different XML.
        ''' </summary>
        Public Property WebcarCustomerCodeList() As String()
            Get
                Return Me.webcarCustomerCodeListField
            End Get
            Set
                Me.webcarCustomerCodeListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result of both GetCustomersToDownload and GetDossiersToDownload. Its two lists are read
    ''' independently, so one can be filled while the other is Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DMSDownloadResult
        Inherits DMSResult
        
        ''' <summary>
        ''' An absent list is read as Nothing rather than an empty array, so callers must check for
        ''' Nothing before looping over it.
        ''' </summary>
        Private dossierListField() As DossierWCDTO
        
        ''' <summary>
        ''' Backing array for CustomerList. It follows the same Nothing-when-absent rule as the
        ''' dossier list.
        ''' </summary>
        Private customerListField() As CustomerWCDTO
        
        ''' <summary>
        ''' A DossierWCDTO can nest its own Cliente, Vehicle and Estimate, so a downloaded dossier
        ''' list may carry customer records that also appear in CustomerList. Nothing in this type
        ''' merges or compares them.
        ''' </summary>
        Public Property DossierList() As DossierWCDTO()
            Get
                Return Me.dossierListField
            End Get
            Set
                Me.dossierListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each item is a CustomerWCDTO with its Integer Id from WCDTOBaseOfInt32. Callers must
        ''' test the array for Nothing before counting or looping.
        ''' </summary>
        Public Property CustomerList() As CustomerWCDTO()
            Get
                Return Me.customerListField
            End Get
            Set
                Me.customerListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Proxy type generated from the service description. XmlSerializer reads and writes it only
    ''' through its public read/write properties, never the private fields. Each property name
    ''' becomes the XML element name, and the XmlType namespace must match the service schema. An
    ''' element in another namespace or under another name is skipped on reading, and its property
    ''' keeps its default value. Hand edits here are overwritten when the web reference is
    ''' regenerated.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DamageEstimateWCDTO
        Inherits WCDTOBaseOfInt32

        ''' <summary>
        ''' These fields are only backing storage. SerializableAttribute makes binary serialization
        ''' use their names, while XML uses the property names. Renaming one side does not rename
        ''' the other.
        ''' </summary>
        Private invoiceIdField As Integer

        Private creationDateField As Date

        Private typeField As DamageEstimateTypes

        ''' <summary>
        ''' Kept by reference. The getter returns this same array, so changes a caller makes to its
        ''' items are what the next serialization writes.
        ''' </summary>
        Private detailField() As DamageEstimateDetailWCDTO

        Private inconveniencesField() As InconvenienceWCDTO

        Private bodyShopLabourRATECODEField As String

        Private mechanicalLabourRATECODEField As String

        Private timeSRField As Double

        Private timeLAField As Double

        Private timeVEField As Double

        Private timeMEField As Double

        Private supplementPercField As Double

        Private supplementValueField As Double

        Private finishingPercField As Double

        Private finishingValueField As Double

        Private finishingMaxValueField As Double

        Private completionField As Double

        Private bicolorField As Double

        Private timeVEAggField As Double

        Private timeVETotalField As Double

        Private bodyShopLabourTimeField As Double

        Private bodyShopLabourHourCostField As Decimal

        Private bodyShopLabourAmountField As Decimal

        Private bodyShopLabourVatAmountField As Decimal

        Private mechanicalLabourTimeField As Double

        Private mechanicalHourCostField As Decimal

        Private mechanicalLabourAmountField As Decimal

        Private mechanicalLabourVatAmountField As Decimal

        Private agreementsIsSettedField As Boolean

        Private labourVatPercField As Double

        Private materialHourAmountUpTo15hField As Decimal

        Private materialHourAmountUpper15hField As Decimal

        Private materialHourAutoSwitchField As Boolean

        Private materialHourAmountRifField As Decimal

        Private materialAutomaticCalculateField As Boolean

        Private materialAmountField As Decimal

        Private materialVatPercField As Double

        Private materialVatAmountField As Decimal

        Private garbageDisposalRifAmountField As Decimal

        Private garbageDisposalPercField As Double

        Private garbageDisposalMaxField As Decimal

        Private garbageDisposalAmountField As Decimal

        Private garbageDisposalVatPercField As Double

        Private garbageDisposalVatAmountField As Decimal

        Private partsAmountField As Decimal

        Private partsVatAmountField As Decimal

        Private variousAmountField As Decimal

        Private labourAmountField As Decimal

        Private totalAmountField As Decimal

        Private totalVatAmountField As Decimal

        Private globalAmountField As Decimal

        Private notesField As String

        Private authorizationNumberField As String

        Private statusField As DossierStatus

        ''' <summary>
        ''' Nullable backing store for StatusChanged. A value with HasValue False is the case that
        ''' goes out as a nil element.
        ''' </summary>
        Private statusChangedField As System.Nullable(Of Date)

        Private tempoDimeField As Double

        Private costoDimeField As Decimal

        Private ancoraggioDimeField As Integer

        ''' <summary>
        ''' A value type with no Nullable wrapper is always written. An unset InvoiceId goes out as
        ''' 0, so the receiver cannot tell "not set" from zero.
        ''' </summary>
        Public Property InvoiceId() As Integer
            Get
                Return Me.invoiceIdField
            End Get
            Set
                Me.invoiceIdField = value
            End Set
        End Property

        ''' <summary>
        ''' CreationDate is always written, as xs:dateTime. An unset value is Date.MinValue. The
        ''' value's Kind decides whether a time-zone offset is appended.
        ''' </summary>
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Typed by DamageEstimateTypes, which is the element's schema type. The property name Type
        ''' is a plain identifier here and does not clash with GetType or TypeOf.
        ''' </summary>
        Public Property Type() As DamageEstimateTypes
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing array leaves the element out. An empty array writes an empty wrapper element.
        ''' When the wrapper is absent on reading, the property stays Nothing, so callers must test
        ''' for Nothing before iterating. Items keep their array order on the wire.
        ''' </summary>
        Public Property Detail() As DamageEstimateDetailWCDTO()
            Get
                Return Me.detailField
            End Get
            Set
                Me.detailField = value
            End Set
        End Property

        ''' <summary>
        ''' Same array rules as Detail. Nothing and an empty array produce different XML.
        ''' </summary>
        Public Property Inconveniences() As InconvenienceWCDTO()
            Get
                Return Me.inconveniencesField
            End Get
            Set
                Me.inconveniencesField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing string is omitted. An empty string is written as an empty element and reads
        ''' back as an empty string, not Nothing.
        ''' </summary>
        Public Property BodyShopLabourRATECODE() As String
            Get
                Return Me.bodyShopLabourRATECODEField
            End Get
            Set
                Me.bodyShopLabourRATECODEField = value
            End Set
        End Property

        ''' <summary>
        ''' Mechanical counterpart of BodyShopLabourRATECODE, with the same rules for Nothing and
        ''' empty strings. The upper-case RATECODE is part of the element name and must stay as
        ''' written.
        ''' </summary>
        Public Property MechanicalLabourRATECODE() As String
            Get
                Return Me.mechanicalLabourRATECODEField
            End Get
            Set
                Me.mechanicalLabourRATECODEField = value
            End Set
        End Property

        ''' <summary>
        ''' Times and percentages are Double (xs:double), while money is Decimal (xs:decimal).
        ''' Swapping a property between the two changes the schema type and the rounding: 0.1 has no
        ''' exact Double form but is exact as Decimal.
        ''' </summary>
        Public Property TimeSR() As Double
            Get
                Return Me.timeSRField
            End Get
            Set
                Me.timeSRField = value
            End Set
        End Property

        ''' <summary>
        ''' Double like TimeSR, so an unset value goes out as 0. The estimate-level times are stored
        ''' on their own and are not summed from the Detail rows here.
        ''' </summary>
        Public Property TimeLA() As Double
            Get
                Return Me.timeLAField
            End Get
            Set
                Me.timeLAField = value
            End Set
        End Property

        ''' <summary>
        ''' Another Double time. It is stored as set and not derived from TimeVEAgg or the rows.
        ''' </summary>
        Public Property TimeVE() As Double
            Get
                Return Me.timeVEField
            End Get
            Set
                Me.timeVEField = value
            End Set
        End Property

        ''' <summary>
        ''' Double time, written even when never set. Zero and "not set" cannot be told apart.
        ''' </summary>
        Public Property TimeME() As Double
            Get
                Return Me.timeMEField
            End Get
            Set
                Me.timeMEField = value
            End Set
        End Property

        ''' <summary>
        ''' A percentage and a value are stored side by side, and this type computes neither from
        ''' the other. Example: SupplementPerc 10 with SupplementValue 0 is sent exactly as given.
        ''' </summary>
        Public Property SupplementPerc() As Double
            Get
                Return Me.supplementPercField
            End Get
            Set
                Me.supplementPercField = value
            End Set
        End Property

        Public Property SupplementValue() As Double
            Get
                Return Me.supplementValueField
            End Get
            Set
                Me.supplementValueField = value
            End Set
        End Property

        ''' <summary>
        ''' FinishingPerc, FinishingValue and FinishingMaxValue are three independent Doubles. No
        ''' calculation links them here.
        ''' </summary>
        Public Property FinishingPerc() As Double
            Get
                Return Me.finishingPercField
            End Get
            Set
                Me.finishingPercField = value
            End Set
        End Property

        Public Property FinishingValue() As Double
            Get
                Return Me.finishingValueField
            End Get
            Set
                Me.finishingValueField = value
            End Set
        End Property

        ''' <summary>
        ''' No cap is applied in this type. Example: FinishingValue 120 with FinishingMaxValue 100
        ''' is sent unchanged, and any limit must be enforced by the code that fills the object.
        ''' </summary>
        Public Property FinishingMaxValue() As Double
            Get
                Return Me.finishingMaxValueField
            End Get
            Set
                Me.finishingMaxValueField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored Double with no range check. Any value the caller sets, negative included, is
        ''' written as is.
        ''' </summary>
        Public Property Completion() As Double
            Get
                Return Me.completionField
            End Get
            Set
                Me.completionField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored Double written on every serialization. An unset value goes out as 0.
        ''' </summary>
        Public Property Bicolor() As Double
            Get
                Return Me.bicolorField
            End Get
            Set
                Me.bicolorField = value
            End Set
        End Property

        ''' <summary>
        ''' TimeVETotal is not derived here. Example: TimeVE 2.5 and TimeVEAgg 0.5 do not make
        ''' TimeVETotal 3.0 unless the sender sets it to 3.0.
        ''' </summary>
        Public Property TimeVEAgg() As Double
            Get
                Return Me.timeVEAggField
            End Get
            Set
                Me.timeVEAggField = value
            End Set
        End Property

        Public Property TimeVETotal() As Double
            Get
                Return Me.timeVETotalField
            End Get
            Set
                Me.timeVETotalField = value
            End Set
        End Property

        ''' <summary>
        ''' Hours are Double while the hourly cost is Decimal. In Visual Basic, Decimal times Double
        ''' yields Double, so 1.5 hours times 40.10 loses Decimal exactness unless the time is
        ''' converted to Decimal first.
        ''' </summary>
        Public Property BodyShopLabourTime() As Double
            Get
                Return Me.bodyShopLabourTimeField
            End Get
            Set
                Me.bodyShopLabourTimeField = value
            End Set
        End Property

        ''' <summary>
        ''' Money fields are Decimal, so amounts cross the wire without binary rounding.
        ''' </summary>
        Public Property BodyShopLabourHourCost() As Decimal
            Get
                Return Me.bodyShopLabourHourCostField
            End Get
            Set
                Me.bodyShopLabourHourCostField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored amount. It is not computed from BodyShopLabourTime and BodyShopLabourHourCost
        ''' here.
        ''' </summary>
        Public Property BodyShopLabourAmount() As Decimal
            Get
                Return Me.bodyShopLabourAmountField
            End Get
            Set
                Me.bodyShopLabourAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored separately from LabourVatPerc. Changing the rate does not update this amount.
        ''' </summary>
        Public Property BodyShopLabourVatAmount() As Decimal
            Get
                Return Me.bodyShopLabourVatAmountField
            End Get
            Set
                Me.bodyShopLabourVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Double hours for mechanical labour, with the same Double-versus-Decimal caution as the
        ''' body shop time.
        ''' </summary>
        Public Property MechanicalLabourTime() As Double
            Get
                Return Me.mechanicalLabourTimeField
            End Get
            Set
                Me.mechanicalLabourTimeField = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike BodyShopLabourHourCost, this name has no Labour in it. The element name follows
        ''' the property, so code that maps the two sides by name must treat this one as a special
        ''' case.
        ''' </summary>
        Public Property MechanicalHourCost() As Decimal
            Get
                Return Me.mechanicalHourCostField
            End Get
            Set
                Me.mechanicalHourCostField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored Decimal amount, not derived from MechanicalLabourTime and MechanicalHourCost.
        ''' </summary>
        Public Property MechanicalLabourAmount() As Decimal
            Get
                Return Me.mechanicalLabourAmountField
            End Get
            Set
                Me.mechanicalLabourAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored Decimal VAT amount. Nothing here recomputes it from a rate.
        ''' </summary>
        Public Property MechanicalLabourVatAmount() As Decimal
            Get
                Return Me.mechanicalLabourVatAmountField
            End Get
            Set
                Me.mechanicalLabourVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is spelled exactly as AgreementsIsSetted. Correcting the spelling would
        ''' stop the service from matching the element.
        ''' </summary>
        Public Property AgreementsIsSetted() As Boolean
            Get
                Return Me.agreementsIsSettedField
            End Get
            Set
                Me.agreementsIsSettedField = value
            End Set
        End Property

        ''' <summary>
        ''' A Double rate, while the VAT amounts stored next to it are Decimal. Converting between
        ''' them needs an explicit conversion to keep Decimal precision.
        ''' </summary>
        Public Property LabourVatPerc() As Double
            Get
                Return Me.labourVatPercField
            End Get
            Set
                Me.labourVatPercField = value
            End Set
        End Property

        ''' <summary>
        ''' Two hourly material amounts are stored side by side with this one. This type never
        ''' chooses between them, and MaterialHourAutoSwitch is only a stored flag that nothing here
        ''' acts on.
        ''' </summary>
        Public Property MaterialHourAmountUpTo15h() As Decimal
            Get
                Return Me.materialHourAmountUpTo15hField
            End Get
            Set
                Me.materialHourAmountUpTo15hField = value
            End Set
        End Property

        ''' <summary>
        ''' Counterpart of MaterialHourAmountUpTo15h. Both are always written, whichever one the
        ''' receiver uses.
        ''' </summary>
        Public Property MaterialHourAmountUpper15h() As Decimal
            Get
                Return Me.materialHourAmountUpper15hField
            End Get
            Set
                Me.materialHourAmountUpper15hField = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean switches are always sent. False and "never set" look the same to the receiver.
        ''' </summary>
        Public Property MaterialHourAutoSwitch() As Boolean
            Get
                Return Me.materialHourAutoSwitchField
            End Get
            Set
                Me.materialHourAutoSwitchField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored Decimal reference amount, written as 0 when unset.
        ''' </summary>
        Public Property MaterialHourAmountRif() As Decimal
            Get
                Return Me.materialHourAmountRifField
            End Get
            Set
                Me.materialHourAmountRifField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored flag only. When it is True, MaterialAmount is still not calculated by this type
        ''' and goes out as set.
        ''' </summary>
        Public Property MaterialAutomaticCalculate() As Boolean
            Get
                Return Me.materialAutomaticCalculateField
            End Get
            Set
                Me.materialAutomaticCalculateField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored Decimal material amount, independent of the hourly amounts and the switches
        ''' above.
        ''' </summary>
        Public Property MaterialAmount() As Decimal
            Get
                Return Me.materialAmountField
            End Get
            Set
                Me.materialAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Double rate next to the Decimal MaterialVatAmount. No calculation ties them together
        ''' here.
        ''' </summary>
        Public Property MaterialVatPerc() As Double
            Get
                Return Me.materialVatPercField
            End Get
            Set
                Me.materialVatPercField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored Decimal VAT amount. It does not follow changes to MaterialVatPerc.
        ''' </summary>
        Public Property MaterialVatAmount() As Decimal
            Get
                Return Me.materialVatAmountField
            End Get
            Set
                Me.materialVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Reference amount for the garbage disposal values below. It is stored only and feeds no
        ''' calculation in this type.
        ''' </summary>
        Public Property GarbageDisposalRifAmount() As Decimal
            Get
                Return Me.garbageDisposalRifAmountField
            End Get
            Set
                Me.garbageDisposalRifAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Double percentage stored next to the Decimal amounts. No calculation ties them together
        ''' here.
        ''' </summary>
        Public Property GarbageDisposalPerc() As Double
            Get
                Return Me.garbageDisposalPercField
            End Get
            Set
                Me.garbageDisposalPercField = value
            End Set
        End Property

        ''' <summary>
        ''' GarbageDisposalMax does not cap GarbageDisposalAmount in this type. A value above the
        ''' maximum is sent unchanged.
        ''' </summary>
        Public Property GarbageDisposalMax() As Decimal
            Get
                Return Me.garbageDisposalMaxField
            End Get
            Set
                Me.garbageDisposalMaxField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored Decimal. It is not derived from GarbageDisposalRifAmount, GarbageDisposalPerc
        ''' or GarbageDisposalMax.
        ''' </summary>
        Public Property GarbageDisposalAmount() As Decimal
            Get
                Return Me.garbageDisposalAmountField
            End Get
            Set
                Me.garbageDisposalAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Double VAT rate for the disposal amount. It is stored on its own.
        ''' </summary>
        Public Property GarbageDisposalVatPerc() As Double
            Get
                Return Me.garbageDisposalVatPercField
            End Get
            Set
                Me.garbageDisposalVatPercField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored Decimal VAT amount, not recomputed when the rate changes.
        ''' </summary>
        Public Property GarbageDisposalVatAmount() As Decimal
            Get
                Return Me.garbageDisposalVatAmountField
            End Get
            Set
                Me.garbageDisposalVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' A stored Decimal. Nothing here sums it from the Detail rows' FinalPrice values.
        ''' </summary>
        Public Property PartsAmount() As Decimal
            Get
                Return Me.partsAmountField
            End Get
            Set
                Me.partsAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored parts VAT amount, independent of each row's VatPerc.
        ''' </summary>
        Public Property PartsVatAmount() As Decimal
            Get
                Return Me.partsVatAmountField
            End Get
            Set
                Me.partsVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored Decimal amount, written as 0 when unset.
        ''' </summary>
        Public Property VariousAmount() As Decimal
            Get
                Return Me.variousAmountField
            End Get
            Set
                Me.variousAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Totals and VAT amounts are plain stored values. Nothing in this type sums Detail rows or
        ''' recomputes them, so the sender must keep them consistent with the rows and rates.
        ''' </summary>
        Public Property LabourAmount() As Decimal
            Get
                Return Me.labourAmountField
            End Get
            Set
                Me.labourAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Not computed from the partial amounts above. Example: LabourAmount 100 and PartsAmount
        ''' 50 do not make TotalAmount 150 unless the sender sets it to 150.
        ''' </summary>
        Public Property TotalAmount() As Decimal
            Get
                Return Me.totalAmountField
            End Get
            Set
                Me.totalAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored VAT total. It is not summed from the individual VAT amounts.
        ''' </summary>
        Public Property TotalVatAmount() As Decimal
            Get
                Return Me.totalVatAmountField
            End Get
            Set
                Me.totalVatAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored overall amount with no link in code to TotalAmount or TotalVatAmount.
        ''' </summary>
        Public Property GlobalAmount() As Decimal
            Get
                Return Me.globalAmountField
            End Get
            Set
                Me.globalAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing omits the element, and an empty string writes an empty one. Any length is
        ''' accepted here.
        ''' </summary>
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property

        ''' <summary>
        ''' A String, so leading zeros and letters are kept exactly. Detail rows have their own
        ''' AuthorizationNumber, and nothing here keeps the two in step.
        ''' </summary>
        Public Property AuthorizationNumber() As String
            Get
                Return Me.authorizationNumberField
            End Get
            Set
                Me.authorizationNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Enums are written by member name. A response carrying a name this enum lacks makes
        ''' deserialization fail. A value with no named member cannot be written at all.
        ''' </summary>
        Public Property Status() As DossierStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' With IsNullable, a Nothing value is still written as an element marked xsi:nil="true",
        ''' not left out. On reading, a nil element becomes Nothing. That is how "status never
        ''' changed" differs from any real date.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property StatusChanged() As System.Nullable(Of Date)
            Get
                Return Me.statusChangedField
            End Get
            Set
                Me.statusChangedField = value
            End Set
        End Property

        ''' <summary>
        ''' TempoDime, CostoDime and AncoraggioDime share a suffix but use three types: Double,
        ''' Decimal and Integer. Keep each type when copying these values.
        ''' </summary>
        Public Property TempoDime() As Double
            Get
                Return Me.tempoDimeField
            End Get
            Set
                Me.tempoDimeField = value
            End Set
        End Property

        ''' <summary>
        ''' A Decimal amount, unlike the Double TempoDime next to it.
        ''' </summary>
        Public Property CostoDime() As Decimal
            Get
                Return Me.costoDimeField
            End Get
            Set
                Me.costoDimeField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer, written as 0 when unset.
        ''' </summary>
        Public Property AncoraggioDime() As Integer
            Get
                Return Me.ancoraggioDimeField
            End Get
            Set
                Me.ancoraggioDimeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' DamageEstimateDetailWCDTO is one estimate row. Its 64-bit Id comes from WCDTOBaseOfInt64,
    ''' whose XmlInclude lists this type. Removing it from that list breaks serialization wherever a
    ''' base-typed member holds a row. Inherited members are written before this class's own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DamageEstimateDetailWCDTO
        Inherits WCDTOBaseOfInt64

        ''' <summary>
        ''' The Guid is a value type, so it is always written.
        ''' </summary>
        Private damageEstimateDetailGuidField As System.Guid

        ''' <summary>
        ''' Backing store for Order. The field name needs no escaping, unlike the property.
        ''' </summary>
        Private orderField As Integer

        Private recordStatusField As RecordStatus

        Private partNumberMakeField As Integer

        Private partNumberField As String

        Private partNumberOriginalField As String

        Private aggregateCodeField As Integer

        Private dictionaryCodeField As Integer

        Private recordTypeField As RecordType

        Private descriptionField As String

        Private sideField As Side

        Private laboutTimeSourceField As Integer

        Private damageSRField As DamageLevel

        Private timeSRField As Double

        Private damageLAField As DamageLevel

        Private timeLAField As Double

        Private damageVEField As DamageLevel

        Private timeVEField As Double

        Private timeMEField As Double

        Private priceUpdateField As System.Nullable(Of Date)

        Private priceField As Decimal

        Private quantityField As Decimal

        Private discount1Field As Double

        Private discount2Field As Double

        Private applicaDegradoDusoField As Boolean

        Private finalPriceField As Decimal

        Private vatPercField As Double

        Private authorizationRowStatusField As AuthorizationRowStatus

        Private authorizationNumberField As String

        Private notesField As String

        Private partNumberParentField As String

        Private inconvenienceTypeField As String

        Private idRigaEserviceField As Long

        Private idLamentatoField As Long

        Private tipoRigaeServiceField As TipoRigaeService

        Private chargeableField As String

        Private chargeableTMPField As String

        Private rateCodeField As String

        Private codePriceField As String

        Private wrkParm1Field As String

        Private wrkParm2Field As String

        Private wrkParm3Field As String

        Private oPERATIONTYPEField As String

        Private fLAGOPERATIONTYPEField As String

        Private eServiceLockField As Boolean

        Public Property DamageEstimateDetailGuid() As System.Guid
            Get
                Return Me.damageEstimateDetailGuidField
            End Get
            Set
                Me.damageEstimateDetailGuidField = value
            End Set
        End Property

        ''' <summary>
        ''' Brackets escape Order, which is a Visual Basic query keyword. The element name is still
        ''' Order.
        ''' </summary>
        Public Property [Order]() As Integer
            Get
                Return Me.orderField
            End Get
            Set
                Me.orderField = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same RecordStatus type as InconvenienceWCDTO. Visual Basic allows the property
        ''' to share its type's name.
        ''' </summary>
        Public Property RecordStatus() As RecordStatus
            Get
                Return Me.recordStatusField
            End Get
            Set
                Me.recordStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' The make is an Integer code, while PartNumber is a String. Leading zeros in a part
        ''' number survive only because it is a String.
        ''' </summary>
        Public Property PartNumberMake() As Integer
            Get
                Return Me.partNumberMakeField
            End Get
            Set
                Me.partNumberMakeField = value
            End Set
        End Property

        ''' <summary>
        ''' A String, so Nothing omits the element and an empty string writes an empty one.
        ''' </summary>
        Public Property PartNumber() As String
            Get
                Return Me.partNumberField
            End Get
            Set
                Me.partNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored next to PartNumber. Nothing here keeps the two equal or requires them to differ.
        ''' </summary>
        Public Property PartNumberOriginal() As String
            Get
                Return Me.partNumberOriginalField
            End Get
            Set
                Me.partNumberOriginalField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer code, written as 0 when unset.
        ''' </summary>
        Public Property AggregateCode() As Integer
            Get
                Return Me.aggregateCodeField
            End Get
            Set
                Me.aggregateCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer code, written as 0 when unset. It has no link in code to AggregateCode.
        ''' </summary>
        Public Property DictionaryCode() As Integer
            Get
                Return Me.dictionaryCodeField
            End Get
            Set
                Me.dictionaryCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Another property that shares its name with its type. Inside this class, an unqualified
        ''' RecordType can refer to either, so qualify it when a type is meant.
        ''' </summary>
        Public Property RecordType() As RecordType
            Get
                Return Me.recordTypeField
            End Get
            Set
                Me.recordTypeField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' Property named after its type, Side, with the same name-resolution caution as
        ''' RecordType.
        ''' </summary>
        Public Property Side() As Side
            Get
                Return Me.sideField
            End Get
            Set
                Me.sideField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is spelled exactly as LaboutTimeSource and must stay that way to match
        ''' the service.
        ''' </summary>
        Public Property LaboutTimeSource() As Integer
            Get
                Return Me.laboutTimeSourceField
            End Get
            Set
                Me.laboutTimeSourceField = value
            End Set
        End Property

        ''' <summary>
        ''' Each damage level has a matching time: DamageSR with TimeSR, DamageLA with TimeLA and
        ''' DamageVE with TimeVE. TimeME has no damage-level partner in this row. Nothing here
        ''' checks that a level and its time agree.
        ''' </summary>
        Public Property DamageSR() As DamageLevel
            Get
                Return Me.damageSRField
            End Get
            Set
                Me.damageSRField = value
            End Set
        End Property

        ''' <summary>
        ''' Row-level Double time. It is not added into the estimate's TimeSR by this type.
        ''' </summary>
        Public Property TimeSR() As Double
            Get
                Return Me.timeSRField
            End Get
            Set
                Me.timeSRField = value
            End Set
        End Property

        Public Property DamageLA() As DamageLevel
            Get
                Return Me.damageLAField
            End Get
            Set
                Me.damageLAField = value
            End Set
        End Property

        ''' <summary>
        ''' Row-level Double time paired with DamageLA.
        ''' </summary>
        Public Property TimeLA() As Double
            Get
                Return Me.timeLAField
            End Get
            Set
                Me.timeLAField = value
            End Set
        End Property

        Public Property DamageVE() As DamageLevel
            Get
                Return Me.damageVEField
            End Get
            Set
                Me.damageVEField = value
            End Set
        End Property

        ''' <summary>
        ''' Row-level Double time paired with DamageVE.
        ''' </summary>
        Public Property TimeVE() As Double
            Get
                Return Me.timeVEField
            End Get
            Set
                Me.timeVEField = value
            End Set
        End Property

        ''' <summary>
        ''' Row-level Double time with no damage-level partner.
        ''' </summary>
        Public Property TimeME() As Double
            Get
                Return Me.timeMEField
            End Get
            Set
                Me.timeMEField = value
            End Set
        End Property

        ''' <summary>
        ''' A nil element here means no price update date. Nothing is sent as xsi:nil, not omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PriceUpdate() As System.Nullable(Of Date)
            Get
                Return Me.priceUpdateField
            End Get
            Set
                Me.priceUpdateField = value
            End Set
        End Property

        ''' <summary>
        ''' Price and Quantity are Decimal, while the discounts below are Double. FinalPrice is
        ''' stored as sent: nothing here derives it from Price, Quantity, the discounts or
        ''' ApplicaDegradoDuso.
        ''' </summary>
        Public Property Price() As Decimal
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property

        ''' <summary>
        ''' Decimal, so a fractional quantity such as 0.5 is exact.
        ''' </summary>
        Public Property Quantity() As Decimal
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property

        ''' <summary>
        ''' Discount1 and Discount2 are two separate Doubles. This type stores both without
        ''' combining them or applying them to Price.
        ''' </summary>
        Public Property Discount1() As Double
            Get
                Return Me.discount1Field
            End Get
            Set
                Me.discount1Field = value
            End Set
        End Property

        ''' <summary>
        ''' Second discount, stored independently of Discount1.
        ''' </summary>
        Public Property Discount2() As Double
            Get
                Return Me.discount2Field
            End Get
            Set
                Me.discount2Field = value
            End Set
        End Property

        ''' <summary>
        ''' A stored flag. FinalPrice is not adjusted by it here.
        ''' </summary>
        Public Property ApplicaDegradoDuso() As Boolean
            Get
                Return Me.applicaDegradoDusoField
            End Get
            Set
                Me.applicaDegradoDusoField = value
            End Set
        End Property

        ''' <summary>
        ''' The receiver takes FinalPrice as given. A stale value is not corrected by this type.
        ''' </summary>
        Public Property FinalPrice() As Decimal
            Get
                Return Me.finalPriceField
            End Get
            Set
                Me.finalPriceField = value
            End Set
        End Property

        ''' <summary>
        ''' Double rate for this row. The estimate's VAT amounts are not recomputed from it.
        ''' </summary>
        Public Property VatPerc() As Double
            Get
                Return Me.vatPercField
            End Get
            Set
                Me.vatPercField = value
            End Set
        End Property

        ''' <summary>
        ''' Row-level authorization status. It is written on every serialization, whatever value it
        ''' holds.
        ''' </summary>
        Public Property AuthorizationRowStatus() As AuthorizationRowStatus
            Get
                Return Me.authorizationRowStatusField
            End Get
            Set
                Me.authorizationRowStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Row-level authorization number, a String that keeps its exact text. It is independent of
        ''' the estimate-level AuthorizationNumber.
        ''' </summary>
        Public Property AuthorizationNumber() As String
            Get
                Return Me.authorizationNumberField
            End Get
            Set
                Me.authorizationNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text. Nothing omits the element, and an empty string writes an empty one.
        ''' </summary>
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property

        ''' <summary>
        ''' A String. Nothing here checks that it matches the PartNumber of another row.
        ''' </summary>
        Public Property PartNumberParent() As String
            Get
                Return Me.partNumberParentField
            End Get
            Set
                Me.partNumberParentField = value
            End Set
        End Property

        ''' <summary>
        ''' Same name and String type as InconvenienceWCDTO.InconvenienceType. Nothing links the two
        ''' objects in code.
        ''' </summary>
        Public Property InconvenienceType() As String
            Get
                Return Me.inconvenienceTypeField
            End Get
            Set
                Me.inconvenienceTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Row identifiers are Long, so values beyond the Integer range fit. An unset one goes out
        ''' as 0.
        ''' </summary>
        Public Property IdRigaEservice() As Long
            Get
                Return Me.idRigaEserviceField
            End Get
            Set
                Me.idRigaEserviceField = value
            End Set
        End Property

        ''' <summary>
        ''' A Long, like IdRigaEservice, written as 0 when unset.
        ''' </summary>
        Public Property IdLamentato() As Long
            Get
                Return Me.idLamentatoField
            End Get
            Set
                Me.idLamentatoField = value
            End Set
        End Property

        ''' <summary>
        ''' Property named after its type, TipoRigaeService. The element name keeps the lower-case e
        ''' in the middle.
        ''' </summary>
        Public Property TipoRigaeService() As TipoRigaeService
            Get
                Return Me.tipoRigaeServiceField
            End Get
            Set
                Me.tipoRigaeServiceField = value
            End Set
        End Property

        ''' <summary>
        ''' A String, not a Boolean, so its content is not restricted to two values here.
        ''' </summary>
        Public Property Chargeable() As String
            Get
                Return Me.chargeableField
            End Get
            Set
                Me.chargeableField = value
            End Set
        End Property

        ''' <summary>
        ''' A second String next to Chargeable. Nothing here copies one into the other.
        ''' </summary>
        Public Property ChargeableTMP() As String
            Get
                Return Me.chargeableTMPField
            End Get
            Set
                Me.chargeableTMPField = value
            End Set
        End Property

        ''' <summary>
        ''' String code, present under the same name in InconvenienceWCDTO.
        ''' </summary>
        Public Property RateCode() As String
            Get
                Return Me.rateCodeField
            End Get
            Set
                Me.rateCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' String code, also present in InconvenienceWCDTO.
        ''' </summary>
        Public Property CodePrice() As String
            Get
                Return Me.codePriceField
            End Get
            Set
                Me.codePriceField = value
            End Set
        End Property

        ''' <summary>
        ''' WrkParm1 to WrkParm3 are three plain Strings that are stored and sent unchanged.
        ''' </summary>
        Public Property WrkParm1() As String
            Get
                Return Me.wrkParm1Field
            End Get
            Set
                Me.wrkParm1Field = value
            End Set
        End Property

        Public Property WrkParm2() As String
            Get
                Return Me.wrkParm2Field
            End Get
            Set
                Me.wrkParm2Field = value
            End Set
        End Property

        Public Property WrkParm3() As String
            Get
                Return Me.wrkParm3Field
            End Get
            Set
                Me.wrkParm3Field = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is the all-capitals OPERATIONTYPE, while the backing field starts with
        ''' a lower-case o. Renaming the property changes the element.
        ''' </summary>
        Public Property OPERATIONTYPE() As String
            Get
                Return Me.oPERATIONTYPEField
            End Get
            Set
                Me.oPERATIONTYPEField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name FLAGOPERATIONTYPE must keep its capitals. It is stored independently of
        ''' OPERATIONTYPE.
        ''' </summary>
        Public Property FLAGOPERATIONTYPE() As String
            Get
                Return Me.fLAGOPERATIONTYPEField
            End Get
            Set
                Me.fLAGOPERATIONTYPEField = value
            End Set
        End Property

        ''' <summary>
        ''' Element names are case-sensitive. The lower-case leading e must stay, or the service
        ''' will not bind this value.
        ''' </summary>
        Public Property eServiceLock() As Boolean
            Get
                Return Me.eServiceLockField
            End Get
            Set
                Me.eServiceLockField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' MustInherit: only the derived DTOs are ever instantiated. The XmlInclude attributes register
    ''' DamageEstimateDetailWCDTO and InconvenienceWCDTO with XmlSerializer. When a base-typed
    ''' member holds one of them, it is written with xsi:type. A derived type left out of this list
    ''' cannot be serialized through the base type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DamageEstimateDetailWCDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InconvenienceWCDTO))>  _
    Public MustInherit Class WCDTOBaseOfInt64

        Private idField As Long

        ''' <summary>
        ''' Id is Long and always written. An unset one goes out as 0.
        ''' </summary>
        Public Property Id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' InconvenienceWCDTO is one complaint entry. It shares the 64-bit Id base with estimate rows
    ''' and must also stay listed in that base's XmlInclude attributes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class InconvenienceWCDTO
        Inherits WCDTOBaseOfInt64

        Private descriptionField As String

        Private chargeableField As String

        Private recordStatusField As RecordStatus

        Private inconvenienceIdSRVField As Long

        Private eServiceLockField As Boolean

        Private idWincarField As Integer

        Private inconvenienceTypeField As String

        Private rateCodeField As String

        Private codePriceField As String

        ''' <summary>
        ''' Free text, written as an element only when not Nothing.
        ''' </summary>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' Same String type and name as the row's Chargeable.
        ''' </summary>
        Public Property Chargeable() As String
            Get
                Return Me.chargeableField
            End Get
            Set
                Me.chargeableField = value
            End Set
        End Property

        ''' <summary>
        ''' Shares the RecordStatus type with DamageEstimateDetailWCDTO.
        ''' </summary>
        Public Property RecordStatus() As RecordStatus
            Get
                Return Me.recordStatusField
            End Get
            Set
                Me.recordStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' InconvenienceIdSRV is Long, while IdWincar below is Integer. Copying between them must
        ''' respect the narrower Integer range (up to 2,147,483,647).
        ''' </summary>
        Public Property InconvenienceIdSRV() As Long
            Get
                Return Me.inconvenienceIdSRVField
            End Get
            Set
                Me.inconvenienceIdSRVField = value
            End Set
        End Property

        ''' <summary>
        ''' Same case-sensitive element name as the row's eServiceLock.
        ''' </summary>
        Public Property eServiceLock() As Boolean
            Get
                Return Me.eServiceLockField
            End Get
            Set
                Me.eServiceLockField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer, written as 0 when unset, next to the Long Id inherited from
        ''' WCDTOBaseOfInt64.
        ''' </summary>
        Public Property IdWincar() As Integer
            Get
                Return Me.idWincarField
            End Get
            Set
                Me.idWincarField = value
            End Set
        End Property

        ''' <summary>
        ''' Same element name as the row's InconvenienceType.
        ''' </summary>
        Public Property InconvenienceType() As String
            Get
                Return Me.inconvenienceTypeField
            End Get
            Set
                Me.inconvenienceTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Same name as the row's RateCode. Both are plain Strings.
        ''' </summary>
        Public Property RateCode() As String
            Get
                Return Me.rateCodeField
            End Get
            Set
                Me.rateCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Same name as the row's CodePrice.
        ''' </summary>
        Public Property CodePrice() As String
            Get
                Return Me.codePriceField
            End Get
            Set
                Me.codePriceField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' DossierVehicleWCDTO has no Id base class, so no Id element is written for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DossierVehicleWCDTO

        ''' <summary>
        ''' Type, Make, Model and Version each come as a code and description pair. Setting a code
        ''' does not fill its description, so both must be set.
        ''' </summary>
        Private typeCodeField As Integer

        Private typeDesField As String

        Private makeCodeField As Integer

        Private makeDesField As String

        Private modelCodeField As Integer

        Private modelDesField As String

        Private versionCodeField As Integer

        Private versionDesField As String

        Private vinNumberField As String

        Private engineCodeField As String

        Private fuelField As FuelType

        Private brandFiatField As String

        Private mVSField As String

        Private codiceInfocarField As String

        Private plateField As String

        ''' <summary>
        ''' Km is an always-written Integer, so an unknown mileage is indistinguishable from 0 km.
        ''' </summary>
        Private kmField As Integer

        ''' <summary>
        ''' Same array rules as the estimate: Nothing omits the element, while an empty array writes
        ''' an empty wrapper.
        ''' </summary>
        Private tyresField() As Tyre

        Private tyresStatusField As Integer

        Private registrationDateField As System.Nullable(Of Date)

        Private lastRevisionDateField As System.Nullable(Of Date)

        Private fuelLevelPercField As Integer

        Private paintColorField As String

        Private paintTypeField As PaintType

        Private paintDescriptionField As String

        ''' <summary>
        ''' Integer code, written as 0 when unset. TypeDes below is not looked up from it.
        ''' </summary>
        Public Property TypeCode() As Integer
            Get
                Return Me.typeCodeField
            End Get
            Set
                Me.typeCodeField = value
            End Set
        End Property

        Public Property TypeDes() As String
            Get
                Return Me.typeDesField
            End Get
            Set
                Me.typeDesField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer make code paired with MakeDes. Tyre has its own MakeCode and MakeDes, which are
        ''' not linked to these.
        ''' </summary>
        Public Property MakeCode() As Integer
            Get
                Return Me.makeCodeField
            End Get
            Set
                Me.makeCodeField = value
            End Set
        End Property

        Public Property MakeDes() As String
            Get
                Return Me.makeDesField
            End Get
            Set
                Me.makeDesField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer code paired with ModelDes.
        ''' </summary>
        Public Property ModelCode() As Integer
            Get
                Return Me.modelCodeField
            End Get
            Set
                Me.modelCodeField = value
            End Set
        End Property

        Public Property ModelDes() As String
            Get
                Return Me.modelDesField
            End Get
            Set
                Me.modelDesField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer code paired with VersionDes.
        ''' </summary>
        Public Property VersionCode() As Integer
            Get
                Return Me.versionCodeField
            End Get
            Set
                Me.versionCodeField = value
            End Set
        End Property

        Public Property VersionDes() As String
            Get
                Return Me.versionDesField
            End Get
            Set
                Me.versionDesField = value
            End Set
        End Property

        ''' <summary>
        ''' A String with no length or character check here.
        ''' </summary>
        Public Property VinNumber() As String
            Get
                Return Me.vinNumberField
            End Get
            Set
                Me.vinNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' A String, so codes with letters and leading zeros are kept exactly.
        ''' </summary>
        Public Property EngineCode() As String
            Get
                Return Me.engineCodeField
            End Get
            Set
                Me.engineCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Typed by FuelType, written on every serialization.
        ''' </summary>
        Public Property Fuel() As FuelType
            Get
                Return Me.fuelField
            End Get
            Set
                Me.fuelField = value
            End Set
        End Property

        Public Property BrandFiat() As String
            Get
                Return Me.brandFiatField
            End Get
            Set
                Me.brandFiatField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is MVS in capitals, while the field starts with a lower-case m.
        ''' </summary>
        Public Property MVS() As String
            Get
                Return Me.mVSField
            End Get
            Set
                Me.mVSField = value
            End Set
        End Property

        Public Property CodiceInfocar() As String
            Get
                Return Me.codiceInfocarField
            End Get
            Set
                Me.codiceInfocarField = value
            End Set
        End Property

        ''' <summary>
        ''' A String with no format check in this type.
        ''' </summary>
        Public Property Plate() As String
            Get
                Return Me.plateField
            End Get
            Set
                Me.plateField = value
            End Set
        End Property

        Public Property Km() As Integer
            Get
                Return Me.kmField
            End Get
            Set
                Me.kmField = value
            End Set
        End Property

        ''' <summary>
        ''' Each Tyre carries its own Position. Nothing here prevents two tyres with the same
        ''' Position, or limits how many entries the array holds.
        ''' </summary>
        Public Property Tyres() As Tyre()
            Get
                Return Me.tyresField
            End Get
            Set
                Me.tyresField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer that has no link in code to the contents of Tyres.
        ''' </summary>
        Public Property TyresStatus() As Integer
            Get
                Return Me.tyresStatusField
            End Get
            Set
                Me.tyresStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing goes out as xsi:nil="true", which marks an unknown registration date explicitly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property RegistrationDate() As System.Nullable(Of Date)
            Get
                Return Me.registrationDateField
            End Get
            Set
                Me.registrationDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Same nil handling as RegistrationDate.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property LastRevisionDate() As System.Nullable(Of Date)
            Get
                Return Me.lastRevisionDateField
            End Get
            Set
                Me.lastRevisionDateField = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer with no range check in this type. Any value set is sent unchanged.
        ''' </summary>
        Public Property FuelLevelPerc() As Integer
            Get
                Return Me.fuelLevelPercField
            End Get
            Set
                Me.fuelLevelPercField = value
            End Set
        End Property

        ''' <summary>
        ''' A String stored separately from PaintType and PaintDescription.
        ''' </summary>
        Public Property PaintColor() As String
            Get
                Return Me.paintColorField
            End Get
            Set
                Me.paintColorField = value
            End Set
        End Property

        ''' <summary>
        ''' Property named after its type, PaintType.
        ''' </summary>
        Public Property PaintType() As PaintType
            Get
                Return Me.paintTypeField
            End Get
            Set
                Me.paintTypeField = value
            End Set
        End Property

        Public Property PaintDescription() As String
            Get
                Return Me.paintDescriptionField
            End Get
            Set
                Me.paintDescriptionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Tyre entry. Price here is Double (xs:double), unlike the Decimal amounts in the estimate, so
    ''' keep the type when mapping between the two.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class Tyre

        ''' <summary>
        ''' Backing store for the tyre's own make code. It is independent of the vehicle's MakeCode.
        ''' </summary>
        Private makeCodeField As Integer

        Private makeDesField As String

        Private rayField As Double

        Private measureField As Double

        Private descriptionField As String

        Private priceField As Double

        Private positionField As TyrePosition

        Public Property MakeCode() As Integer
            Get
                Return Me.makeCodeField
            End Get
            Set
                Me.makeCodeField = value
            End Set
        End Property

        Public Property MakeDes() As String
            Get
                Return Me.makeDesField
            End Get
            Set
                Me.makeDesField = value
            End Set
        End Property

        ''' <summary>
        ''' A Double written as 0 when unset.
        ''' </summary>
        Public Property Ray() As Double
            Get
                Return Me.rayField
            End Get
            Set
                Me.rayField = value
            End Set
        End Property

        ''' <summary>
        ''' A Double written as 0 when unset.
        ''' </summary>
        Public Property Measure() As Double
            Get
                Return Me.measureField
            End Get
            Set
                Me.measureField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text, omitted when Nothing.
        ''' </summary>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property Price() As Double
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property

        ''' <summary>
        ''' Typed by TyrePosition and written for every tyre.
        ''' </summary>
        Public Property Position() As TyrePosition
            Get
                Return Me.positionField
            End Get
            Set
                Me.positionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' AttachWCDTO carries document metadata only. No property holds the file content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class AttachWCDTO

        ''' <summary>
        ''' DocumentId is a string, while DossierId is an Integer. Do not assume they share a
        ''' format.
        ''' </summary>
        Private documentIdField As String

        ''' <summary>
        ''' An Integer, the same type as the Id that DossierWCDTO inherits from WCDTOBaseOfInt32.
        ''' Nothing here checks that a matching dossier exists.
        ''' </summary>
        Private dossierIdField As Integer

        ''' <summary>
        ''' A nested complex type. Nothing omits the element, and a missing element reads back as
        ''' Nothing.
        ''' </summary>
        Private docTypeField As cDocType

        Private descriptionField As String

        Private originalNameField As String

        ''' <summary>
        ''' Unlike the nullable dates elsewhere, this Date is always written. An unset value goes
        ''' out as Date.MinValue.
        ''' </summary>
        Private creationDateField As Date

        ''' <summary>
        ''' Integer caps Size at 2,147,483,647. A larger count cannot be held.
        ''' </summary>
        Private sizeField As Integer

        ''' <summary>
        ''' A String. Nothing here checks that it agrees with the extension in OriginalName.
        ''' </summary>
        Private extensionField As String

        ''' <summary>
        ''' Free text, omitted when Nothing.
        ''' </summary>
        Private noteField As String

        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
            End Set
        End Property

        Public Property DossierId() As Integer
            Get
                Return Me.dossierIdField
            End Get
            Set
                Me.dossierIdField = value
            End Set
        End Property

        Public Property DocType() As cDocType
            Get
                Return Me.docTypeField
            End Get
            Set
                Me.docTypeField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        Public Property OriginalName() As String
            Get
                Return Me.originalNameField
            End Get
            Set
                Me.originalNameField = value
            End Set
        End Property

        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property

        Public Property Size() As Integer
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
            End Set
        End Property

        Public Property Extension() As String
            Get
                Return Me.extensionField
            End Get
            Set
                Me.extensionField = value
            End Set
        End Property

        Public Property Note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' cDocType is a lower-case type name. With no TypeName given, the XML type name follows the
    ''' class name, so renaming the class changes the schema type name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class cDocType

        ''' <summary>
        ''' Integer identifier written as 0 when unset.
        ''' </summary>
        Private recordIdField As Integer

        ''' <summary>
        ''' Free text, omitted when Nothing.
        ''' </summary>
        Private descriptionField As String

        Public Property RecordId() As Integer
            Get
                Return Me.recordIdField
            End Get
            Set
                Me.recordIdField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' DMSUpdateResult returns the outcome of customer and dossier updates. Members inherited from
    ''' DMSResult are written before these. The lower-case property names are the element names and
    ''' must keep their case.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DMSUpdateResult
        Inherits DMSResult

        ''' <summary>
        ''' Written on every response. False and "not set" cannot be told apart.
        ''' </summary>
        Private hasBeenDeletedField As Boolean

        ''' <summary>
        ''' eServiceId is Long, while idDMS below is Integer. An unset value of either goes out as
        ''' 0.
        ''' </summary>
        Private eServiceIdField As Long

        ''' <summary>
        ''' The element name is numeroCommessa, while DossierWCDTO uses NumeroCommessaSRV. Code
        ''' copying one into the other must map the names by hand.
        ''' </summary>
        Private numeroCommessaField As String

        ''' <summary>
        ''' An Integer, written as 0 when unset.
        ''' </summary>
        Private idDMSField As Integer

        Public Property hasBeenDeleted() As Boolean
            Get
                Return Me.hasBeenDeletedField
            End Get
            Set
                Me.hasBeenDeletedField = value
            End Set
        End Property

        ''' <summary>
        ''' The element here starts with a lower-case e, while CustomerWCDTO and DossierWCDTO use
        ''' EServiceId. Element names are case-sensitive, so these are different names on the wire.
        ''' </summary>
        Public Property eServiceId() As Long
            Get
                Return Me.eServiceIdField
            End Get
            Set
                Me.eServiceIdField = value
            End Set
        End Property

        Public Property numeroCommessa() As String
            Get
                Return Me.numeroCommessaField
            End Get
            Set
                Me.numeroCommessaField = value
            End Set
        End Property

        Public Property idDMS() As Integer
            Get
                Return Me.idDMSField
            End Get
            Set
                Me.idDMSField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for the asynchronous customer update. They are raised once per call
    ''' with the outcome, error or cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw output array. It can be Nothing after an error, which is why Result raises
        ''' before indexing it.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. results holds the call's
        ''' outputs, with the web method's return value in the first slot.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is stored as passed, without a copy. Result reads slot 0 again on every
            ' access.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As DMSUpdateResult
            Get
                ' If the call failed, this throws TargetInvocationException with Error as the
                ' inner exception. If the call was cancelled, it throws InvalidOperationException.
                ' Check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' The return value sits in the first slot. A Nothing result stays Nothing after
                ' the cast.
                Return CType(Me.results(0),DMSUpdateResult)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for the asynchronous dossier update. They follow the same pattern as
    ''' the customer update.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateDossierCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw output array for the dossier update, with the same Nothing-after-error caution as
        ''' the customer version.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. The first element of
        ''' results is the return value.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored as passed. Result casts slot 0 on each access.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As DMSUpdateResult
            Get
                ' Throws on a failed or cancelled call, like the customer update. Check Error and
                ' Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' The return value sits in the first slot. A Nothing result stays Nothing after
                ' the cast.
                Return CType(Me.results(0),DMSUpdateResult)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' The Integer twin of WCDTOBaseOfInt64: the base of the customer, dossier and estimate DTOs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWCDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DossierWCDTO)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DamageEstimateWCDTO))>  _
    Public MustInherit Class WCDTOBaseOfInt32
        
        ''' <summary>
        ''' Integer backing store. Unlike the Long Id of estimate rows and complaint entries, it
        ''' cannot hold values above 2,147,483,647.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Written on every serialization as an Integer, so an unset Id goes out as 0.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Customer record sent by UpdateCustomer, nested in DossierWCDTO.Cliente and returned in
    ''' DMSDownloadResult.CustomerList. Its Integer Id comes from WCDTOBaseOfInt32, and EServiceId
    ''' is a separate Long.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class CustomerWCDTO
        Inherits WCDTOBaseOfInt32
        
        Private isIndividualField As Boolean
        
        Private lastNameField As String
        
        Private firstNameField As String
        
        Private addressField As String
        
        Private cityField As String
        
        Private zipField As String
        
        Private provinceField As String
        
        Private vatCodeField As String
        
        Private fiscalCodeField As String
        
        Private phoneNumberField As String
        
        Private faxNumberField As String
        
        Private mobileNumberField As String
        
        Private eMailField As String
        
        Private birthPlaceField As String
        
        Private birthDateField As System.Nullable(Of Date)
        
        Private eServiceIdField As Long
        
        Private isDeletedField As Boolean
        
        Private lastWincarUpdateField As Date
        
        Private privacyField As Integer
        
        ''' <summary>
        ''' A Boolean that is always written. False and "never set" look the same to the receiver of
        ''' this customer.
        ''' </summary>
        Public Property IsIndividual() As Boolean
            Get
                Return Me.isIndividualField
            End Get
            Set
                Me.isIndividualField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A String, omitted when Nothing. No trimming or case change happens here.
        ''' </summary>
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property Address() As String
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property Zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        Public Property Province() As String
            Get
                Return Me.provinceField
            End Get
            Set
                Me.provinceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A String with no format check in this type. Any text the caller sets is sent.
        ''' </summary>
        Public Property VatCode() As String
            Get
                Return Me.vatCodeField
            End Get
            Set
                Me.vatCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A String with no format check, stored separately from VatCode.
        ''' </summary>
        Public Property FiscalCode() As String
            Get
                Return Me.fiscalCodeField
            End Get
            Set
                Me.fiscalCodeField = value
            End Set
        End Property
        
        Public Property PhoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
        
        Public Property FaxNumber() As String
            Get
                Return Me.faxNumberField
            End Get
            Set
                Me.faxNumberField = value
            End Set
        End Property
        
        Public Property MobileNumber() As String
            Get
                Return Me.mobileNumberField
            End Get
            Set
                Me.mobileNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name starts with a lower-case e and must keep it.
        ''' </summary>
        Public Property eMail() As String
            Get
                Return Me.eMailField
            End Get
            Set
                Me.eMailField = value
            End Set
        End Property
        
        Public Property BirthPlace() As String
            Get
                Return Me.birthPlaceField
            End Get
            Set
                Me.birthPlaceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing value is written as a nil element, so an unknown birth date is marked
        ''' explicitly instead of being left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property BirthDate() As System.Nullable(Of Date)
            Get
                Return Me.birthDateField
            End Get
            Set
                Me.birthDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Long and separate from the Integer Id. The same name with a lower-case e appears in
        ''' DMSUpdateResult.
        ''' </summary>
        Public Property EServiceId() As Long
            Get
                Return Me.eServiceIdField
            End Get
            Set
                Me.eServiceIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always written. It is independent of the toDelete argument of UpdateDossier and of
        ''' DMSUpdateResult.hasBeenDeleted.
        ''' </summary>
        Public Property IsDeleted() As Boolean
            Get
                Return Me.isDeletedField
            End Get
            Set
                Me.isDeletedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A plain Date, not nullable, so it is always written. An unset value goes out as
        ''' Date.MinValue.
        ''' </summary>
        Public Property LastWincarUpdate() As Date
            Get
                Return Me.lastWincarUpdateField
            End Get
            Set
                Me.lastWincarUpdateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer with no range check here.
        ''' </summary>
        Public Property Privacy() As Integer
            Get
                Return Me.privacyField
            End Get
            Set
                Me.privacyField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Dossier record sent by UpdateDossier and returned in DMSDownloadResult.DossierList. It nests
    ''' a CustomerWCDTO, a DossierVehicleWCDTO and a DamageEstimateWCDTO, and each nested object is
    ''' omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.4927"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://WincarWS/")>  _
    Public Class DossierWCDTO
        Inherits WCDTOBaseOfInt32
        
        Private eServiceIdField As Long
        
        Private accCodeField As String
        
        Private idAuthorityField As Integer
        
        Private idTipoPraticaField As Integer
        
        Private brandFiatField As String
        
        Private workOrderStatusField As WorkOrderStatus
        
        Private statoField As DossierStatus
        
        Private numeroCommessaSRVField As String
        
        Private clienteField As CustomerWCDTO
        
        Private codiceCompagniaField As String
        
        Private descrizioneCompagniaField As String
        
        Private descrizioneAgenziaField As String
        
        Private numeroPolizzaAssicuratoField As String
        
        Private codiceCompagniaControparteField As String
        
        Private descrizioneCompagniaControparteField As String
        
        Private dataAccettazioneField As System.Nullable(Of Date)
        
        Private dataEntrataVeicoloField As System.Nullable(Of Date)
        
        Private dataIncaricoField As System.Nullable(Of Date)
        
        Private dataInizioLavoriField As System.Nullable(Of Date)
        
        Private dataPrevConsField As System.Nullable(Of Date)
        
        Private dataRichAutField As System.Nullable(Of Date)
        
        Private dataRiconsegnaField As System.Nullable(Of Date)
        
        Private dataSinistroField As System.Nullable(Of Date)
        
        Private dataTermineLavField As System.Nullable(Of Date)
        
        Private dataAutField As System.Nullable(Of Date)
        
        Private dataAutNegataField As System.Nullable(Of Date)
        
        Private vehicleField As DossierVehicleWCDTO
        
        Private importoConcordatoField As Double
        
        Private importoRichiestoField As Double
        
        Private numeroSinistroField As String
        
        Private pneumaticiField As Integer
        
        Private valoreAssicuratoField As Double
        
        Private valoreCommercialeField As Double
        
        Private valoreNuovoField As Double
        
        Private valoreRelittoField As Double
        
        Private lastWincarUpdateField As Date
        
        Private numeroFatturaWincarField As Integer
        
        Private alfaFatturaWincarField As String
        
        Private dataFatturaWincarField As System.Nullable(Of Date)
        
        Private imponibileFatturaWincarField As Decimal
        
        Private ivaFatturaWincarField As Decimal
        
        Private totaleFatturaWincarField As Decimal
        
        Private sincomField As String
        
        Private estimateField As DamageEstimateWCDTO
        
        ''' <summary>
        ''' A Long and separate from the inherited Integer Id. GetDossiersToDownload takes an
        ''' eServiceId argument of the same type.
        ''' </summary>
        Public Property EServiceId() As Long
            Get
                Return Me.eServiceIdField
            End Get
            Set
                Me.eServiceIdField = value
            End Set
        End Property
        
        Public Property AccCode() As String
            Get
                Return Me.accCodeField
            End Get
            Set
                Me.accCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer written as 0 when unset.
        ''' </summary>
        Public Property IdAuthority() As Integer
            Get
                Return Me.idAuthorityField
            End Get
            Set
                Me.idAuthorityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer written as 0 when unset.
        ''' </summary>
        Public Property IdTipoPratica() As Integer
            Get
                Return Me.idTipoPraticaField
            End Get
            Set
                Me.idTipoPraticaField = value
            End Set
        End Property
        
        Public Property BrandFiat() As String
            Get
                Return Me.brandFiatField
            End Get
            Set
                Me.brandFiatField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Two status values sit on the dossier, WorkOrderStatus and Stato, and they use different
        ''' types. Nothing here keeps them consistent.
        ''' </summary>
        Public Property WorkOrderStatus() As WorkOrderStatus
            Get
                Return Me.workOrderStatusField
            End Get
            Set
                Me.workOrderStatusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Uses DossierStatus, the same type as the nested Estimate's Status. Nothing here keeps
        ''' the two equal.
        ''' </summary>
        Public Property Stato() As DossierStatus
            Get
                Return Me.statoField
            End Get
            Set
                Me.statoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Compare DMSUpdateResult.numeroCommessa, which uses a different element name.
        ''' </summary>
        Public Property NumeroCommessaSRV() As String
            Get
                Return Me.numeroCommessaSRVField
            End Get
            Set
                Me.numeroCommessaSRVField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The customer is carried inside the dossier, separately from any UpdateCustomer call.
        ''' Nothing omits the element.
        ''' </summary>
        Public Property Cliente() As CustomerWCDTO
            Get
                Return Me.clienteField
            End Get
            Set
                Me.clienteField = value
            End Set
        End Property
        
        Public Property CodiceCompagnia() As String
            Get
                Return Me.codiceCompagniaField
            End Get
            Set
                Me.codiceCompagniaField = value
            End Set
        End Property
        
        Public Property DescrizioneCompagnia() As String
            Get
                Return Me.descrizioneCompagniaField
            End Get
            Set
                Me.descrizioneCompagniaField = value
            End Set
        End Property
        
        Public Property DescrizioneAgenzia() As String
            Get
                Return Me.descrizioneAgenziaField
            End Get
            Set
                Me.descrizioneAgenziaField = value
            End Set
        End Property
        
        Public Property NumeroPolizzaAssicurato() As String
            Get
                Return Me.numeroPolizzaAssicuratoField
            End Get
            Set
                Me.numeroPolizzaAssicuratoField = value
            End Set
        End Property
        
        Public Property CodiceCompagniaControparte() As String
            Get
                Return Me.codiceCompagniaControparteField
            End Get
            Set
                Me.codiceCompagniaControparteField = value
            End Set
        End Property
        
        Public Property DescrizioneCompagniaControparte() As String
            Get
                Return Me.descrizioneCompagniaControparteField
            End Get
            Set
                Me.descrizioneCompagniaControparteField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each dossier date declared with IsNullable is written as a nil element when Nothing. No
        ''' ordering between these dates is checked, so any combination is sent as set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataAccettazione() As System.Nullable(Of Date)
            Get
                Return Me.dataAccettazioneField
            End Get
            Set
                Me.dataAccettazioneField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataEntrataVeicolo() As System.Nullable(Of Date)
            Get
                Return Me.dataEntrataVeicoloField
            End Get
            Set
                Me.dataEntrataVeicoloField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataIncarico() As System.Nullable(Of Date)
            Get
                Return Me.dataIncaricoField
            End Get
            Set
                Me.dataIncaricoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataInizioLavori() As System.Nullable(Of Date)
            Get
                Return Me.dataInizioLavoriField
            End Get
            Set
                Me.dataInizioLavoriField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataPrevCons() As System.Nullable(Of Date)
            Get
                Return Me.dataPrevConsField
            End Get
            Set
                Me.dataPrevConsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataRichAut() As System.Nullable(Of Date)
            Get
                Return Me.dataRichAutField
            End Get
            Set
                Me.dataRichAutField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataRiconsegna() As System.Nullable(Of Date)
            Get
                Return Me.dataRiconsegnaField
            End Get
            Set
                Me.dataRiconsegnaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataSinistro() As System.Nullable(Of Date)
            Get
                Return Me.dataSinistroField
            End Get
            Set
                Me.dataSinistroField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataTermineLav() As System.Nullable(Of Date)
            Get
                Return Me.dataTermineLavField
            End Get
            Set
                Me.dataTermineLavField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataAut() As System.Nullable(Of Date)
            Get
                Return Me.dataAutField
            End Get
            Set
                Me.dataAutField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataAutNegata() As System.Nullable(Of Date)
            Get
                Return Me.dataAutNegataField
            End Get
            Set
                Me.dataAutNegataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nested vehicle. Nothing omits the element, and an absent element reads back as Nothing.
        ''' </summary>
        Public Property Vehicle() As DossierVehicleWCDTO
            Get
                Return Me.vehicleField
            End Get
            Set
                Me.vehicleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Double, unlike the Decimal invoice amounts below. Mixing them in arithmetic gives a
        ''' Double result.
        ''' </summary>
        Public Property ImportoConcordato() As Double
            Get
                Return Me.importoConcordatoField
            End Get
            Set
                Me.importoConcordatoField = value
            End Set
        End Property
        
        Public Property ImportoRichiesto() As Double
            Get
                Return Me.importoRichiestoField
            End Get
            Set
                Me.importoRichiestoField = value
            End Set
        End Property
        
        Public Property NumeroSinistro() As String
            Get
                Return Me.numeroSinistroField
            End Get
            Set
                Me.numeroSinistroField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer that has no link in code to Vehicle.Tyres or Vehicle.TyresStatus.
        ''' </summary>
        Public Property Pneumatici() As Integer
            Get
                Return Me.pneumaticiField
            End Get
            Set
                Me.pneumaticiField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ValoreAssicurato, ValoreCommerciale, ValoreNuovo and ValoreRelitto are four independent
        ''' Doubles with no ordering or sum checked between them.
        ''' </summary>
        Public Property ValoreAssicurato() As Double
            Get
                Return Me.valoreAssicuratoField
            End Get
            Set
                Me.valoreAssicuratoField = value
            End Set
        End Property
        
        Public Property ValoreCommerciale() As Double
            Get
                Return Me.valoreCommercialeField
            End Get
            Set
                Me.valoreCommercialeField = value
            End Set
        End Property
        
        Public Property ValoreNuovo() As Double
            Get
                Return Me.valoreNuovoField
            End Get
            Set
                Me.valoreNuovoField = value
            End Set
        End Property
        
        Public Property ValoreRelitto() As Double
            Get
                Return Me.valoreRelittoField
            End Get
            Set
                Me.valoreRelittoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A plain Date, always written. An unset value goes out as Date.MinValue.
        ''' </summary>
        Public Property LastWincarUpdate() As Date
            Get
                Return Me.lastWincarUpdateField
            End Get
            Set
                Me.lastWincarUpdateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer, while AlfaFatturaWincar is a String. Both are stored on their own.
        ''' </summary>
        Public Property NumeroFatturaWincar() As Integer
            Get
                Return Me.numeroFatturaWincarField
            End Get
            Set
                Me.numeroFatturaWincarField = value
            End Set
        End Property
        
        Public Property AlfaFatturaWincar() As String
            Get
                Return Me.alfaFatturaWincarField
            End Get
            Set
                Me.alfaFatturaWincarField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as a nil element when Nothing, like the other dossier dates.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property DataFatturaWincar() As System.Nullable(Of Date)
            Get
                Return Me.dataFatturaWincarField
            End Get
            Set
                Me.dataFatturaWincarField = value
            End Set
        End Property
        
        Public Property ImponibileFatturaWincar() As Decimal
            Get
                Return Me.imponibileFatturaWincarField
            End Get
            Set
                Me.imponibileFatturaWincarField = value
            End Set
        End Property
        
        Public Property IvaFatturaWincar() As Decimal
            Get
                Return Me.ivaFatturaWincarField
            End Get
            Set
                Me.ivaFatturaWincarField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not computed from the two amounts above. Example: ImponibileFatturaWincar 100.00 and
        ''' IvaFatturaWincar 22.00 do not make this 122.00 unless the sender sets it.
        ''' </summary>
        Public Property TotaleFatturaWincar() As Decimal
            Get
                Return Me.totaleFatturaWincarField
            End Get
            Set
                Me.totaleFatturaWincarField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A String, omitted when Nothing.
        ''' </summary>
        Public Property Sincom() As String
            Get
                Return Me.sincomField
            End Get
            Set
                Me.sincomField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The nested estimate has its own Integer Id from WCDTOBaseOfInt32, independent of this
        ''' dossier's Id. Nothing omits the element.
        ''' </summary>
        Public Property Estimate() As DamageEstimateWCDTO
            Get
                Return Me.estimateField
            End Get
            Set
                Me.estimateField = value
            End Set
        End Property
    End Class
End Namespace

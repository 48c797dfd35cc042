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
        
        Private UpdateCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDossierOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomersToDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDossiersToDownloadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCustomerDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetDossierDownloadedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendCustomersListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings. This assignment goes through the
            ' shadowed Url setter. MyBase.Url is still empty at this point, so that setter does
            ' not change any credentials.
            Me.Url = My.MySettings.Default.wcDMSWebcar_DMSServices
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must stay after the previous line. That assignment goes through the
                ' shadowed UseDefaultCredentials setter, which marks the flag as explicit.
                ' Resetting it here records that default credentials were switched on only because
                ' the URL is local, so a later change to a remote URL can switch them off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Property AuthHeaderValue() As AuthHeader
            Get
                Return Me.authHeaderValueField
            End Get
            Set
                Me.authHeaderValueField = value
            End Set
        End Property
        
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
                ' Once a caller sets this, later Url changes leave the credential setting alone.
                ' These members are Shadows, so code that holds the object as
                ' SoapHttpClientProtocol skips this logic.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event UpdateCustomerCompleted As UpdateCustomerCompletedEventHandler
        
        Public Event UpdateDossierCompleted As UpdateDossierCompletedEventHandler
        
        Public Event GetCustomersToDownloadCompleted As GetCustomersToDownloadCompletedEventHandler
        
        Public Event GetDossiersToDownloadCompleted As GetDossiersToDownloadCompletedEventHandler
        
        Public Event SetCustomerDownloadedCompleted As SetCustomerDownloadedCompletedEventHandler
        
        Public Event SetDossierDownloadedCompleted As SetDossierDownloadedCompletedEventHandler
        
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
            Return CType(results(0),DMSUpdateResult)
        End Function
        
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
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCustomerCompleted(Me, New UpdateCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/UpdateDossier", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDossier(ByVal Pratica As DossierWCDTO, ByVal wincarLicenseCode As Integer, ByVal toDelete As Boolean) As DMSUpdateResult
            ' The array order must stay Pratica, licence code, toDelete, in the same order as the
            ' signature above.
            Dim results() As Object = Me.Invoke("UpdateDossier", New Object() {Pratica, wincarLicenseCode, toDelete})
            Return CType(results(0),DMSUpdateResult)
        End Function
        
        Public Overloads Sub UpdateDossierAsync(ByVal Pratica As DossierWCDTO, ByVal wincarLicenseCode As Integer, ByVal toDelete As Boolean)
            Me.UpdateDossierAsync(Pratica, wincarLicenseCode, toDelete, Nothing)
        End Sub
        
        Public Overloads Sub UpdateDossierAsync(ByVal Pratica As DossierWCDTO, ByVal wincarLicenseCode As Integer, ByVal toDelete As Boolean, ByVal userState As Object)
            If (Me.UpdateDossierOperationCompleted Is Nothing) Then
                Me.UpdateDossierOperationCompleted = AddressOf Me.OnUpdateDossierOperationCompleted
            End If
            Me.InvokeAsync("UpdateDossier", New Object() {Pratica, wincarLicenseCode, toDelete}, Me.UpdateDossierOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateDossierOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDossierCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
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
            Dim results() As Object = Me.Invoke("GetCustomersToDownload", New Object() {wincarLicenseCode, eServiceId})
            Return CType(results(0),DMSDownloadResult)
        End Function
        
        Public Overloads Sub GetCustomersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long)
            Me.GetCustomersToDownloadAsync(wincarLicenseCode, eServiceId, Nothing)
        End Sub
        
        Public Overloads Sub GetCustomersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long, ByVal userState As Object)
            If (Me.GetCustomersToDownloadOperationCompleted Is Nothing) Then
                Me.GetCustomersToDownloadOperationCompleted = AddressOf Me.OnGetCustomersToDownloadOperationCompleted
            End If
            Me.InvokeAsync("GetCustomersToDownload", New Object() {wincarLicenseCode, eServiceId}, Me.GetCustomersToDownloadOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomersToDownloadOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomersToDownloadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomersToDownloadCompleted(Me, New GetCustomersToDownloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/GetDossiersToDownload", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDossiersToDownload(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long) As DMSDownloadResult
            Dim results() As Object = Me.Invoke("GetDossiersToDownload", New Object() {wincarLicenseCode, eServiceId})
            Return CType(results(0),DMSDownloadResult)
        End Function
        
        Public Overloads Sub GetDossiersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long)
            Me.GetDossiersToDownloadAsync(wincarLicenseCode, eServiceId, Nothing)
        End Sub
        
        Public Overloads Sub GetDossiersToDownloadAsync(ByVal wincarLicenseCode As Integer, ByVal eServiceId As Long, ByVal userState As Object)
            If (Me.GetDossiersToDownloadOperationCompleted Is Nothing) Then
                Me.GetDossiersToDownloadOperationCompleted = AddressOf Me.OnGetDossiersToDownloadOperationCompleted
            End If
            Me.InvokeAsync("GetDossiersToDownload", New Object() {wincarLicenseCode, eServiceId}, Me.GetDossiersToDownloadOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDossiersToDownloadOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDossiersToDownloadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDossiersToDownloadCompleted(Me, New GetDossiersToDownloadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/SetCustomerDownloaded", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCustomerDownloaded(ByVal customerId As Integer, ByVal wincarLicenseCode As Integer) As DMSResult
            Dim results() As Object = Me.Invoke("SetCustomerDownloaded", New Object() {customerId, wincarLicenseCode})
            Return CType(results(0),DMSResult)
        End Function
        
        Public Overloads Sub SetCustomerDownloadedAsync(ByVal customerId As Integer, ByVal wincarLicenseCode As Integer)
            Me.SetCustomerDownloadedAsync(customerId, wincarLicenseCode, Nothing)
        End Sub
        
        Public Overloads Sub SetCustomerDownloadedAsync(ByVal customerId As Integer, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            If (Me.SetCustomerDownloadedOperationCompleted Is Nothing) Then
                Me.SetCustomerDownloadedOperationCompleted = AddressOf Me.OnSetCustomerDownloadedOperationCompleted
            End If
            Me.InvokeAsync("SetCustomerDownloaded", New Object() {customerId, wincarLicenseCode}, Me.SetCustomerDownloadedOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetCustomerDownloadedOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCustomerDownloadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCustomerDownloadedCompleted(Me, New SetCustomerDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/SetDossierDownloaded", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetDossierDownloaded(ByVal dossierId As Integer, ByVal wincarLicenseCode As Integer) As DMSResult
            Dim results() As Object = Me.Invoke("SetDossierDownloaded", New Object() {dossierId, wincarLicenseCode})
            Return CType(results(0),DMSResult)
        End Function
        
        Public Overloads Sub SetDossierDownloadedAsync(ByVal dossierId As Integer, ByVal wincarLicenseCode As Integer)
            Me.SetDossierDownloadedAsync(dossierId, wincarLicenseCode, Nothing)
        End Sub
        
        Public Overloads Sub SetDossierDownloadedAsync(ByVal dossierId As Integer, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            If (Me.SetDossierDownloadedOperationCompleted Is Nothing) Then
                Me.SetDossierDownloadedOperationCompleted = AddressOf Me.OnSetDossierDownloadedOperationCompleted
            End If
            Me.InvokeAsync("SetDossierDownloaded", New Object() {dossierId, wincarLicenseCode}, Me.SetDossierDownloadedOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetDossierDownloadedOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetDossierDownloadedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetDossierDownloadedCompleted(Me, New SetDossierDownloadedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/SendCustomersList", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendCustomersList(ByVal wincarCustomerList As DataTable, ByVal wincarLicenseCode As Integer) As DMSLoadNewCustomersResult
            Dim results() As Object = Me.Invoke("SendCustomersList", New Object() {wincarCustomerList, wincarLicenseCode})
            Return CType(results(0),DMSLoadNewCustomersResult)
        End Function
        
        Public Overloads Sub SendCustomersListAsync(ByVal wincarCustomerList As DataTable, ByVal wincarLicenseCode As Integer)
            Me.SendCustomersListAsync(wincarCustomerList, wincarLicenseCode, Nothing)
        End Sub
        
        Public Overloads Sub SendCustomersListAsync(ByVal wincarCustomerList As DataTable, ByVal wincarLicenseCode As Integer, ByVal userState As Object)
            If (Me.SendCustomersListOperationCompleted Is Nothing) Then
                Me.SendCustomersListOperationCompleted = AddressOf Me.OnSendCustomersListOperationCompleted
            End If
            Me.InvokeAsync("SendCustomersList", New Object() {wincarCustomerList, wincarLicenseCode}, Me.SendCustomersListOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendCustomersListOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendCustomersListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendCustomersListCompleted(Me, New SendCustomersListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://WincarWS/GetDMS_User", RequestNamespace:="http://WincarWS/", ResponseNamespace:="http://WincarWS/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDMS_User(ByVal wincarLicenseCode As Integer) As String
            Dim results() As Object = Me.Invoke("GetDMS_User", New Object() {wincarLicenseCode})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This cancels only the pending async call started with this same userState. A call
        ''' started with Nothing as its state cannot be singled out.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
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
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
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
        
        Private usernameField As String
        
        Private passwordField As String
        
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
        
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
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
        
        Public Property WebcarCustomerCodeList() As String()
            Get
                Return Me.webcarCustomerCodeListField
            End Get
            Set
                Me.webcarCustomerCodeListField = value
            End Set
        End Property
    End Class
    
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
        
        Private customerListField() As CustomerWCDTO
        
        Public Property DossierList() As DossierWCDTO()
            Get
                Return Me.dossierListField
            End Get
            Set
                Me.dossierListField = value
            End Set
        End Property
        
        Public Property CustomerList() As CustomerWCDTO()
            Get
                Return Me.customerListField
            End Get
            Set
                Me.customerListField = value
            End Set
        End Property
    End Class
    
End Namespace

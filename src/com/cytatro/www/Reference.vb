' Implements a SOAP client for a remote web service, with every remote operation offered as a
' blocking call and as an event-based asynchronous call. A blocking call passes the operation name
' and its arguments to Invoke and casts the first element of the returned array. An asynchronous
' call creates a callback delegate the first time it is used and hands it to InvokeAsync. The
' callback wraps the raw InvokeCompletedEventArgs in a typed event-args class and raises the
' matching Completed event. The shadowed Url and UseDefaultCredentials properties share a flag
' that decides whether default credentials switched on for a local endpoint are dropped when the
' endpoint moves elsewhere.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.cytatro.www
    
    ''' <summary>
    ''' Proxy for the service binding; its endpoint, credentials and pending asynchronous calls all
    ''' live in the SoapHttpClientProtocol base.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback delegate for asynchronous getUpdateStatus calls, created on the first call and
        ''' reused by later ones; the fields below follow the same pattern for their operations.
        ''' </summary>
        Private getUpdateStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getLastVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private isDonationEnableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getWebsiteURLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private syncStatisticsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private syncFailedSearchesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private syncPapersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAdsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private syncClosedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were enabled by the constructor for a local
        ''' endpoint, so the Url setter may still undo them. True once the caller has chosen
        ''' credentials, or when the endpoint was never local.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from application settings, and this assignment goes through the
        ''' shadowed Url setter below.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.Cytatro.My.MySettings.Default.Cytatro_com_cytatro_www_WebService
            ' An endpoint on the local host with a port of 1024 or above gets default credentials
            ' without marking them as explicit, so pointing the proxy elsewhere later removes them
            ' again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint marks credentials as explicit, so no later Url
                ' change touches them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so this check only runs when Url is set through a
        ''' WebService reference; a base-type reference bypasses it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current endpoint is local, credentials were
                ' set implicitly, and the new endpoint is not local. Example: current Url on the
                ' local host at port 8080, flag False, new Url on the local host at port 80; the
                ' new port is below 1024, so the new value is not local and default credentials
                ' are turned off.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly; going through the shadowed setter would
                    ' set the explicit flag and stop any later automatic reset.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The endpoint itself changes in every case; only the credential setting depends
                ' on the check above.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this class, True or False, counts as an explicit choice that the
        ''' Url setter will then leave alone. As with Url, setting it through a base-type reference
        ''' skips the flag.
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
        ''' Raised once per getUpdateStatusAsync call when the reply, an error or a cancellation
        ''' arrives; with no handler attached, the outcome is discarded.
        ''' </summary>
        Public Event getUpdateStatusCompleted As getUpdateStatusCompletedEventHandler
        
        Public Event getLastVersionCompleted As getLastVersionCompletedEventHandler
        
        Public Event isDonationEnableCompleted As isDonationEnableCompletedEventHandler
        
        Public Event getWebsiteURLCompleted As getWebsiteURLCompletedEventHandler
        
        Public Event syncStatisticsCompleted As syncStatisticsCompletedEventHandler
        
        Public Event syncFailedSearchesCompleted As syncFailedSearchesCompletedEventHandler
        
        Public Event syncPapersCompleted As syncPapersCompletedEventHandler
        
        Public Event getAdsCompleted As getAdsCompletedEventHandler
        
        Public Event syncClosedCompleted As syncClosedCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped style, so the request element carries the operation name and
        ''' each parameter becomes a child element named after the parameter; renaming strVersion
        ''' changes the message sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getUpdateStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUpdateStatus(ByVal strVersion As String) As String
            ' Invoke finds this method by name to read its SOAP attributes, so the string must
            ' match the method name exactly. The returned array holds the return value at index 0.
            Dim results() As Object = Me.Invoke("getUpdateStatus", New Object() {strVersion})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Uses Nothing as the user state; callers that need to tell overlapping calls apart or
        ''' cancel one should use the overload that takes a state object.
        ''' </summary>
        Public Overloads Sub getUpdateStatusAsync(ByVal strVersion As String)
            Me.getUpdateStatusAsync(strVersion, Nothing)
        End Sub
        
        Public Overloads Sub getUpdateStatusAsync(ByVal strVersion As String, ByVal userState As Object)
            ' The delegate is created only once per proxy instance; every later call reuses the
            ' same instance.
            If (Me.getUpdateStatusOperationCompleted Is Nothing) Then
                Me.getUpdateStatusOperationCompleted = AddressOf Me.OngetUpdateStatusOperationCompleted
            End If
            ' The base class captures the caller's synchronization context here, so the completion
            ' callback runs on that context, for example the UI thread that started the call.
            Me.InvokeAsync("getUpdateStatus", New Object() {strVersion}, Me.getUpdateStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion arguments for one getUpdateStatus call and turns
        ''' them into the typed event.
        ''' </summary>
        Private Sub OngetUpdateStatusOperationCompleted(ByVal arg As Object)
            ' Tests the delegate field Visual Basic declares implicitly for the event, so the
            ' event args are only built when someone is listening.
            If (Not (Me.getUpdateStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged; whether Results
                ' is usable is decided later by the Result property of the event args.
                RaiseEvent getUpdateStatusCompleted(Me, New getUpdateStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters; the SOAP action string must stay in step with the service's
        ''' operation of the same name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getLastVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getLastVersion() As String
            ' New Object(-1) {} is a zero-length array, matching an operation without parameters.
            Dim results() As Object = Me.Invoke("getLastVersion", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getLastVersionAsync()
            Me.getLastVersionAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the lazy callback pattern; the user state given here comes back in the event args
        ''' and is the token CancelAsync needs.
        ''' </summary>
        Public Overloads Sub getLastVersionAsync(ByVal userState As Object)
            If (Me.getLastVersionOperationCompleted Is Nothing) Then
                Me.getLastVersionOperationCompleted = AddressOf Me.OngetLastVersionOperationCompleted
            End If
            Me.InvokeAsync("getLastVersion", New Object(-1) {}, Me.getLastVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetLastVersionOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached, so the version result is lost unless
            ' a handler was added before the call finished.
            If (Not (Me.getLastVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getLastVersionCompleted(Me, New getLastVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a Boolean on the wire; the reply element is deserialized to Boolean before the
        ''' cast below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/isDonationEnable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function isDonationEnable() As Boolean
            Dim results() As Object = Me.Invoke("isDonationEnable", New Object(-1) {})
            ' A Nothing element converts to False under Visual Basic conversion rules, so a
            ' missing value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub isDonationEnableAsync()
            Me.isDonationEnableAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Concurrent isDonationEnable calls share one callback; callers tell them apart only
        ''' through userState.
        ''' </summary>
        Public Overloads Sub isDonationEnableAsync(ByVal userState As Object)
            If (Me.isDonationEnableOperationCompleted Is Nothing) Then
                Me.isDonationEnableOperationCompleted = AddressOf Me.OnisDonationEnableOperationCompleted
            End If
            Me.InvokeAsync("isDonationEnable", New Object(-1) {}, Me.isDonationEnableOperationCompleted, userState)
        End Sub
        
        Private Sub OnisDonationEnableOperationCompleted(ByVal arg As Object)
            If (Not (Me.isDonationEnableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent isDonationEnableCompleted(Me, New isDonationEnableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the value as a String, with no URI parsing in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getWebsiteURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getWebsiteURL() As String
            Dim results() As Object = Me.Invoke("getWebsiteURL", New Object(-1) {})
            ' A Nothing element casts to Nothing, so callers must allow for a null string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getWebsiteURLAsync()
            Me.getWebsiteURLAsync(Nothing)
        End Sub
        
        Public Overloads Sub getWebsiteURLAsync(ByVal userState As Object)
            If (Me.getWebsiteURLOperationCompleted Is Nothing) Then
                Me.getWebsiteURLOperationCompleted = AddressOf Me.OngetWebsiteURLOperationCompleted
            End If
            Me.InvokeAsync("getWebsiteURL", New Object(-1) {}, Me.getWebsiteURLOperationCompleted, userState)
        End Sub
        
        Private Sub OngetWebsiteURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.getWebsiteURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getWebsiteURLCompleted(Me, New getWebsiteURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The statistics are sent as a single string argument, with any structure left to the
        ''' caller and the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/syncStatistics", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function syncStatistics(ByVal strStatisticsArray As String) As String
            ' One-element argument array; the element order must follow the parameter order of
            ' this method.
            Dim results() As Object = Me.Invoke("syncStatistics", New Object() {strStatisticsArray})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub syncStatisticsAsync(ByVal strStatisticsArray As String)
            Me.syncStatisticsAsync(strStatisticsArray, Nothing)
        End Sub
        
        ''' <summary>
        ''' The statistics string is captured in the argument array at call time; changing the
        ''' caller's variable afterwards does not affect the pending request.
        ''' </summary>
        Public Overloads Sub syncStatisticsAsync(ByVal strStatisticsArray As String, ByVal userState As Object)
            If (Me.syncStatisticsOperationCompleted Is Nothing) Then
                Me.syncStatisticsOperationCompleted = AddressOf Me.OnsyncStatisticsOperationCompleted
            End If
            Me.InvokeAsync("syncStatistics", New Object() {strStatisticsArray}, Me.syncStatisticsOperationCompleted, userState)
        End Sub
        
        Private Sub OnsyncStatisticsOperationCompleted(ByVal arg As Object)
            If (Not (Me.syncStatisticsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent syncStatisticsCompleted(Me, New syncStatisticsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two arguments in this order: the failed searches string, then strCPUId; both become
        ''' child elements of the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/syncFailedSearches", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function syncFailedSearches(ByVal strFailedSearchesDataArray As String, ByVal strCPUId As String) As Boolean
            ' The Boolean result arrives at index 0 of the results, just like the single-value
            ' operations.
            Dim results() As Object = Me.Invoke("syncFailedSearches", New Object() {strFailedSearchesDataArray, strCPUId})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub syncFailedSearchesAsync(ByVal strFailedSearchesDataArray As String, ByVal strCPUId As String)
            Me.syncFailedSearchesAsync(strFailedSearchesDataArray, strCPUId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same string values are sent as for the blocking call; only delivery of the result
        ''' differs.
        ''' </summary>
        Public Overloads Sub syncFailedSearchesAsync(ByVal strFailedSearchesDataArray As String, ByVal strCPUId As String, ByVal userState As Object)
            If (Me.syncFailedSearchesOperationCompleted Is Nothing) Then
                Me.syncFailedSearchesOperationCompleted = AddressOf Me.OnsyncFailedSearchesOperationCompleted
            End If
            Me.InvokeAsync("syncFailedSearches", New Object() {strFailedSearchesDataArray, strCPUId}, Me.syncFailedSearchesOperationCompleted, userState)
        End Sub
        
        Private Sub OnsyncFailedSearchesOperationCompleted(ByVal arg As Object)
            ' Handlers read Result on the event args, which throws if the call failed or was
            ' cancelled.
            If (Not (Me.syncFailedSearchesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent syncFailedSearchesCompleted(Me, New syncFailedSearchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter name strPapersdDataArray is used as the element name on the wire, so it
        ''' must stay as spelled to match the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/syncPapers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function syncPapers(ByVal strPapersdDataArray As String, ByVal strCPUId As String) As Boolean
            ' The argument order matches the parameter order of syncPapers: papers data first,
            ' strCPUId second.
            Dim results() As Object = Me.Invoke("syncPapers", New Object() {strPapersdDataArray, strCPUId})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub syncPapersAsync(ByVal strPapersdDataArray As String, ByVal strCPUId As String)
            Me.syncPapersAsync(strPapersdDataArray, strCPUId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates its callback only on the first call, following the same lazy pattern as the
        ''' other operations.
        ''' </summary>
        Public Overloads Sub syncPapersAsync(ByVal strPapersdDataArray As String, ByVal strCPUId As String, ByVal userState As Object)
            If (Me.syncPapersOperationCompleted Is Nothing) Then
                Me.syncPapersOperationCompleted = AddressOf Me.OnsyncPapersOperationCompleted
            End If
            Me.InvokeAsync("syncPapers", New Object() {strPapersdDataArray, strCPUId}, Me.syncPapersOperationCompleted, userState)
        End Sub
        
        Private Sub OnsyncPapersOperationCompleted(ByVal arg As Object)
            If (Not (Me.syncPapersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent syncPapersCompleted(Me, New syncPapersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No request parameters; the reply is a single String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getAds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAds() As String
            Dim results() As Object = Me.Invoke("getAds", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getAdsAsync()
            Me.getAdsAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The result arrives through getAdsCompleted, and the user state passed here lets handlers
        ''' match replies to requests.
        ''' </summary>
        Public Overloads Sub getAdsAsync(ByVal userState As Object)
            If (Me.getAdsOperationCompleted Is Nothing) Then
                Me.getAdsOperationCompleted = AddressOf Me.OngetAdsOperationCompleted
            End If
            Me.InvokeAsync("getAds", New Object(-1) {}, Me.getAdsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAdsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAdsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAdsCompleted(Me, New getAdsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the statistics, failed searches and papers strings together with strCPUId in one
        ''' request; the service's reply is returned as a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/syncClosed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function syncClosed(ByVal strStatisticsArray As String, ByVal strFailedSearchesDataArray As String, ByVal strPapersdDataArray As String, ByVal strCPUId As String) As String
            ' Four arguments in the same order as the parameters of syncClosed; reordering them
            ' would send each value under the wrong element name.
            Dim results() As Object = Me.Invoke("syncClosed", New Object() {strStatisticsArray, strFailedSearchesDataArray, strPapersdDataArray, strCPUId})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub syncClosedAsync(ByVal strStatisticsArray As String, ByVal strFailedSearchesDataArray As String, ByVal strPapersdDataArray As String, ByVal strCPUId As String)
            Me.syncClosedAsync(strStatisticsArray, strFailedSearchesDataArray, strPapersdDataArray, strCPUId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same four values as the blocking call, followed by the state object that identifies
        ''' this pending call.
        ''' </summary>
        Public Overloads Sub syncClosedAsync(ByVal strStatisticsArray As String, ByVal strFailedSearchesDataArray As String, ByVal strPapersdDataArray As String, ByVal strCPUId As String, ByVal userState As Object)
            If (Me.syncClosedOperationCompleted Is Nothing) Then
                Me.syncClosedOperationCompleted = AddressOf Me.OnsyncClosedOperationCompleted
            End If
            Me.InvokeAsync("syncClosed", New Object() {strStatisticsArray, strFailedSearchesDataArray, strPapersdDataArray, strCPUId}, Me.syncClosedOperationCompleted, userState)
        End Sub
        
        Private Sub OnsyncClosedOperationCompleted(ByVal arg As Object)
            ' The typed args keep all four pieces of completion data, so handlers can check
            ' Cancelled and Error before reading Result.
            If (Not (Me.syncClosedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent syncClosedCompleted(Me, New syncClosedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call started with this exact userState object; calls
        ''' started with a different state keep running.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL names the local host on a port of 1024 or above, which drives the
        ''' credential handling in the constructor and the Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL counts as not local, so constructing a proxy without a configured
            ' endpoint skips the credential logic.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, so the
            ' endpoint must be an absolute URI.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Completion data for getUpdateStatusAsync: the raw results plus the error, cancellation flag
    ''' and user state kept by AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getUpdateStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The object array from the service reply, with the return value at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only the proxy in this assembly creates instances, always from a completed
        ''' InvokeAsync call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException if the call was cancelled, or
                ' TargetInvocationException wrapping Error if it failed, before the results array
                ' is touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getLastVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Guarded the same way; a failed getLastVersion call throws here instead of returning
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class isDonationEnableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The Boolean cast turns a Nothing element into False, so a successful call with an empty
        ''' value cannot be told apart from a real False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getWebsiteURLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws when the call failed, so handlers should check Error, or catch the exception,
        ''' before using the URL string.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class syncStatisticsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the results array as given; indexing happens only when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The guard runs on every read, so reading Result twice after a failure throws twice.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class syncFailedSearchesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this after a cancelled syncFailedSearches call throws InvalidOperationException
        ''' rather than returning False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class syncPapersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same guard and Boolean cast as the other Boolean operations; a Nothing element reads as
        ''' False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAdsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns Nothing when the reply held no value, provided the call succeeded.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class syncClosedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The String result of syncClosed, guarded by the same error and cancellation check as
        ''' every other completion type.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace

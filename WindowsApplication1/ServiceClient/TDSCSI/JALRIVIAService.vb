Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TDSCSI
    
    ''' <summary>
    ''' This is the SOAP client for the single binding named in the attribute. Each operation comes
    ''' in four parts: a blocking function, two Async overloads, a private completion handler, and a
    ''' public Completed event. Calls are document/literal and wrapped, so the arguments go out as
    ''' child elements of one element named after the operation. The server must accept the SOAP
    ''' action string given on each method. Because of DebuggerStepThrough, the debugger steps over
    ''' these members rather than into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="JALRIVIAServiceSoap", [Namespace]:="lanlefen.in")>  _
    Public Class JALRIVIAService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one cached completion delegate. It stays Nothing until the first
        ''' Async call for that operation, which creates it and reuses it for every later call.
        ''' </summary>
        Private DownCSIFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChkITaxLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGet26ASOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGet26ASViewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRVOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRV_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetACKOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetACK_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRVReceiptOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRVReceipt_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRVShowReceiptOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRVShowReceipt_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetRefundStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetReturnsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetCAListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetCAClientListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIADisEngageCAOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITaxProfileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendEMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendBulkEMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetJALRIVIAElectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetJALRIVIAElectDOBListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetJALRIVIAElectSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetChatoriumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EmgmtReminderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITRForm_PdfOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TANBasedViewChallanOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetRRNReceiptOperationCompleted As System.Threading.SendOrPostCallback
        
        Private JALRIVIAGetITR_XMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is false only while UseDefaultCredentials holds the automatic value the constructor
        ''' gave a local address. It is true after any explicit assignment and from construction on
        ''' for a non-local address.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The address is read from application settings when the instance is built. An
            ' instance already in use keeps its Url until Url is assigned again.
            Me.Url = My.MySettings.Default.PjtOnline_TDSCSI_JALRIVIAService
            ' Me.Url goes through the shadowing getter, which returns the base value just set.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This reset must come after the line above. Assigning through the shadowing
                ' UseDefaultCredentials setter also sets useDefaultCredentialsSetExplicitly to
                ' true. Without this line, the flag would read as a caller's choice, and a later
                ' switch to a non-local Url would keep sending the current user's Windows
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local address, UseDefaultCredentials keeps the base class value and is
                ' treated as already decided, so later Url changes leave it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This property shadows the base one; it does not override it. The credential handling in
        ''' the setter runs only when the proxy is held as this class. Code that holds it as
        ''' SoapHttpClientProtocol or WebClientProtocol sets the base Url directly and skips the
        ''' check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The test reads MyBase.Url, the old address, before the assignment at the end of
                ' the setter. Default credentials are cleared only when three things hold: the
                ' proxy moves from a local address to a non-local one, and the caller never set
                ' UseDefaultCredentials. If the assignment moved above this test, it would compare
                ' the new address with itself and never clear anything.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property, not the shadowing one, so the flag stays
                    ' false. Moving back to a local address later does not turn default
                    ' credentials on again; only the constructor or an explicit assignment does
                    ' that.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' This also shadows the base property, so only assignments made through this class record
        ''' the choice in useDefaultCredentialsSetExplicitly. An assignment through a base-typed
        ''' reference changes the setting without marking it as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this is true, the Url setter never clears UseDefaultCredentials again for
                ' the life of this instance. The flag goes back to false only in the constructor.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised only from its matching On...OperationCompleted handler,
        ''' and only when at least one handler is attached. With no handler attached, the outcome of
        ''' an Async call is dropped, including any error.
        ''' </summary>
        Public Event DownCSIFileCompleted As DownCSIFileCompletedEventHandler
        
        Public Event ChkITaxLoginCompleted As ChkITaxLoginCompletedEventHandler
        
        Public Event JALRIVIAGet26ASCompleted As JALRIVIAGet26ASCompletedEventHandler
        
        Public Event JALRIVIAGet26ASViewCompleted As JALRIVIAGet26ASViewCompletedEventHandler
        
        Public Event JALRIVIAGetITRVCompleted As JALRIVIAGetITRVCompletedEventHandler
        
        Public Event JALRIVIAGetITRV_NewCompleted As JALRIVIAGetITRV_NewCompletedEventHandler
        
        Public Event JALRIVIAGetACKCompleted As JALRIVIAGetACKCompletedEventHandler
        
        Public Event JALRIVIAGetACK_NewCompleted As JALRIVIAGetACK_NewCompletedEventHandler
        
        Public Event JALRIVIAGetITRVReceiptCompleted As JALRIVIAGetITRVReceiptCompletedEventHandler
        
        Public Event JALRIVIAGetITRVReceipt_NewCompleted As JALRIVIAGetITRVReceipt_NewCompletedEventHandler
        
        Public Event JALRIVIAGetITRVShowReceiptCompleted As JALRIVIAGetITRVShowReceiptCompletedEventHandler
        
        Public Event JALRIVIAGetITRVShowReceipt_NewCompleted As JALRIVIAGetITRVShowReceipt_NewCompletedEventHandler
        
        Public Event JALRIVIAGetRefundStatusCompleted As JALRIVIAGetRefundStatusCompletedEventHandler
        
        Public Event JALRIVIAGetReturnsCompleted As JALRIVIAGetReturnsCompletedEventHandler
        
        Public Event JALRIVIAGetCAListCompleted As JALRIVIAGetCAListCompletedEventHandler
        
        Public Event JALRIVIAGetCAClientListCompleted As JALRIVIAGetCAClientListCompletedEventHandler
        
        Public Event JALRIVIADisEngageCACompleted As JALRIVIADisEngageCACompletedEventHandler
        
        Public Event JALRIVIAGetITaxProfileCompleted As JALRIVIAGetITaxProfileCompletedEventHandler
        
        Public Event SendEMailCompleted As SendEMailCompletedEventHandler
        
        Public Event SendBulkEMailCompleted As SendBulkEMailCompletedEventHandler
        
        Public Event GetJALRIVIAElectCompleted As GetJALRIVIAElectCompletedEventHandler
        
        Public Event GetJALRIVIAElectDOBListCompleted As GetJALRIVIAElectDOBListCompletedEventHandler
        
        Public Event GetJALRIVIAElectSearchCompleted As GetJALRIVIAElectSearchCompletedEventHandler
        
        Public Event GetChatoriumCompleted As GetChatoriumCompletedEventHandler
        
        Public Event EmgmtReminderCompleted As EmgmtReminderCompletedEventHandler
        
        Public Event JALRIVIAGetITRForm_PdfCompleted As JALRIVIAGetITRForm_PdfCompletedEventHandler
        
        Public Event TANBasedViewChallanCompleted As TANBasedViewChallanCompletedEventHandler
        
        Public Event JALRIVIAGetRRNReceiptCompleted As JALRIVIAGetRRNReceiptCompletedEventHandler
        
        Public Event JALRIVIAGetITR_XMLCompleted As JALRIVIAGetITR_XMLCompletedEventHandler
        
        ''' <summary>
        ''' The name passed to Invoke must equal this function's name, because the base class looks
        ''' up the parameter and return layout by that name. Renaming the function without the
        ''' string, or the string without the function, breaks the call at run time, not at compile
        ''' time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/DownCSIFile", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownCSIFile(ByVal Tan As String, ByVal Fdate As String, ByVal Tdate As String) As String
            ' Arguments are packed by position, so the array order must match the parameter list
            ' exactly. Invoke throws SoapException when the server returns a fault and
            ' WebException when it cannot be reached. Neither is caught here, so both reach the
            ' caller on the calling thread.
            Dim results() As Object = Me.Invoke("DownCSIFile", New Object() {Tan, Fdate, Tdate})
            ' Only the first element of results is read. If the reply carries no value, CType
            ' passes Nothing through to the caller.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState. The Completed event then reports Nothing in
        ''' UserState, so several outstanding DownCSIFile calls cannot be told apart by it.
        ''' </summary>
        Public Overloads Sub DownCSIFileAsync(ByVal Tan As String, ByVal Fdate As String, ByVal Tdate As String)
            Me.DownCSIFileAsync(Tan, Fdate, Tdate, Nothing)
        End Sub
        
        Public Overloads Sub DownCSIFileAsync(ByVal Tan As String, ByVal Fdate As String, ByVal Tdate As String, ByVal userState As Object)
            ' The delegate is created on first use. If two threads make their first call at the
            ' same moment, both may create one; both point to the same handler, so whichever is
            ' kept behaves the same.
            If (Me.DownCSIFileOperationCompleted Is Nothing) Then
                Me.DownCSIFileOperationCompleted = AddressOf Me.OnDownCSIFileOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply comes back through the cached delegate on the
            ' synchronization context captured here, which in Windows Forms is the UI thread when
            ' the call starts there. userState is handed back unchanged as UserState.
            Me.InvokeAsync("DownCSIFile", New Object() {Tan, Fdate, Tdate}, Me.DownCSIFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This runs on the captured context. Results, Error and Cancelled are copied into the
        ''' event args as they arrive, so a failed call shows up in Error instead of being thrown
        ''' here.
        ''' </summary>
        Private Sub OnDownCSIFileOperationCompleted(ByVal arg As Object)
            ' The hidden ...Event field that Visual Basic keeps for each event is tested directly,
            ' so no event args are built when nobody is listening.
            If (Not (Me.DownCSIFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' sender is this proxy, so one handler attached to several proxies can tell them
                ' apart by sender.
                RaiseEvent DownCSIFileCompleted(Me, New DownCSIFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes three string arguments, in the order userId, Pwd, DOB. The reply is one
        ''' string, returned as sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/ChkITaxLogin", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChkITaxLogin(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String) As String
            Dim results() As Object = Me.Invoke("ChkITaxLogin", New Object() {userId, Pwd, DOB})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ChkITaxLoginAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String)
            Me.ChkITaxLoginAsync(userId, Pwd, DOB, Nothing)
        End Sub
        
        Public Overloads Sub ChkITaxLoginAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal userState As Object)
            If (Me.ChkITaxLoginOperationCompleted Is Nothing) Then
                Me.ChkITaxLoginOperationCompleted = AddressOf Me.OnChkITaxLoginOperationCompleted
            End If
            Me.InvokeAsync("ChkITaxLogin", New Object() {userId, Pwd, DOB}, Me.ChkITaxLoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnChkITaxLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChkITaxLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ChkITaxLoginCompleted(Me, New ChkITaxLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The return is marked base64Binary, so the bytes travel as base64 text and grow by a
        ''' third. For example, a 3,000,000-byte file arrives as 4,000,000 characters, and the whole
        ''' array is built in memory before this function returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGet26AS", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGet26AS(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("JALRIVIAGet26AS", New Object() {userId, Pwd, DOB, assYear, SCode})
            ' A missing or nil element gives Nothing; an empty element gives a zero-length array.
            ' Callers writing the bytes to a file need to handle both cases.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub JALRIVIAGet26ASAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String)
            Me.JALRIVIAGet26ASAsync(userId, Pwd, DOB, assYear, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGet26ASAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGet26ASOperationCompleted Is Nothing) Then
                Me.JALRIVIAGet26ASOperationCompleted = AddressOf Me.OnJALRIVIAGet26ASOperationCompleted
            End If
            ' The five strings go in the order userId, Pwd, DOB, assYear, SCode. Because every
            ' argument is a string, swapping two of them still compiles.
            Me.InvokeAsync("JALRIVIAGet26AS", New Object() {userId, Pwd, DOB, assYear, SCode}, Me.JALRIVIAGet26ASOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGet26ASOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGet26ASCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGet26ASCompleted(Me, New JALRIVIAGet26ASCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same five arguments, in the same order, as JALRIVIAGet26AS and also
        ''' returns base64 bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGet26ASView", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGet26ASView(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("JALRIVIAGet26ASView", New Object() {userId, Pwd, DOB, assYear, SCode})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub JALRIVIAGet26ASViewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String)
            Me.JALRIVIAGet26ASViewAsync(userId, Pwd, DOB, assYear, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGet26ASViewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGet26ASViewOperationCompleted Is Nothing) Then
                Me.JALRIVIAGet26ASViewOperationCompleted = AddressOf Me.OnJALRIVIAGet26ASViewOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGet26ASView", New Object() {userId, Pwd, DOB, assYear, SCode}, Me.JALRIVIAGet26ASViewOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGet26ASViewOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGet26ASViewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGet26ASViewCompleted(Me, New JALRIVIAGet26ASViewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This function and JALRIVIAGetITRV_New share one signature and both return bytes. They
        ''' differ only in the operation name and SOAP action sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRV", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRV(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRV", New Object() {userId, Pwd, DOB, assYear, SCode})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub JALRIVIAGetITRVAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String)
            Me.JALRIVIAGetITRVAsync(userId, Pwd, DOB, assYear, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRVAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRVOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRVOperationCompleted = AddressOf Me.OnJALRIVIAGetITRVOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRV", New Object() {userId, Pwd, DOB, assYear, SCode}, Me.JALRIVIAGetITRVOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRVOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRVCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRVCompleted(Me, New JALRIVIAGetITRVCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same layout as JALRIVIAGetITRV; only the operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRV_New", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRV_New(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRV_New", New Object() {userId, Pwd, DOB, assYear, SCode})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub JALRIVIAGetITRV_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String)
            Me.JALRIVIAGetITRV_NewAsync(userId, Pwd, DOB, assYear, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRV_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRV_NewOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRV_NewOperationCompleted = AddressOf Me.OnJALRIVIAGetITRV_NewOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRV_New", New Object() {userId, Pwd, DOB, assYear, SCode}, Me.JALRIVIAGetITRV_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRV_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRV_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRV_NewCompleted(Me, New JALRIVIAGetITRV_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same five arguments as the byte-returning calls, but the reply is a
        ''' string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetACK", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetACK(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetACK", New Object() {userId, Pwd, DOB, assYear, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetACKAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String)
            Me.JALRIVIAGetACKAsync(userId, Pwd, DOB, assYear, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetACKAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetACKOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetACKOperationCompleted = AddressOf Me.OnJALRIVIAGetACKOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetACK", New Object() {userId, Pwd, DOB, assYear, SCode}, Me.JALRIVIAGetACKOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetACKOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetACKCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetACKCompleted(Me, New JALRIVIAGetACKCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same layout and string return as JALRIVIAGetACK under its own operation
        ''' name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetACK_New", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetACK_New(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetACK_New", New Object() {userId, Pwd, DOB, assYear, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetACK_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String)
            Me.JALRIVIAGetACK_NewAsync(userId, Pwd, DOB, assYear, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetACK_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal assYear As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetACK_NewOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetACK_NewOperationCompleted = AddressOf Me.OnJALRIVIAGetACK_NewOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetACK_New", New Object() {userId, Pwd, DOB, assYear, SCode}, Me.JALRIVIAGetACK_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetACK_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetACK_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetACK_NewCompleted(Me, New JALRIVIAGetACK_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The fourth argument here is AckNo, not assYear. Packing is positional, so passing a year
        ''' in that slot is not caught on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRVReceipt", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRVReceipt(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRVReceipt", New Object() {userId, Pwd, DOB, AckNo, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetITRVReceiptAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String)
            Me.JALRIVIAGetITRVReceiptAsync(userId, Pwd, DOB, AckNo, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRVReceiptAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRVReceiptOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRVReceiptOperationCompleted = AddressOf Me.OnJALRIVIAGetITRVReceiptOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRVReceipt", New Object() {userId, Pwd, DOB, AckNo, SCode}, Me.JALRIVIAGetITRVReceiptOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRVReceiptOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRVReceiptCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRVReceiptCompleted(Me, New JALRIVIAGetITRVReceiptCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same layout as JALRIVIAGetITRVReceipt, with AckNo in fourth place.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRVReceipt_New", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRVReceipt_New(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRVReceipt_New", New Object() {userId, Pwd, DOB, AckNo, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetITRVReceipt_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String)
            Me.JALRIVIAGetITRVReceipt_NewAsync(userId, Pwd, DOB, AckNo, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRVReceipt_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRVReceipt_NewOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRVReceipt_NewOperationCompleted = AddressOf Me.OnJALRIVIAGetITRVReceipt_NewOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRVReceipt_New", New Object() {userId, Pwd, DOB, AckNo, SCode}, Me.JALRIVIAGetITRVReceipt_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRVReceipt_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRVReceipt_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRVReceipt_NewCompleted(Me, New JALRIVIAGetITRVReceipt_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same layout as JALRIVIAGetITRVReceipt, with AckNo fourth, and also returns
        ''' a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRVShowReceipt", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRVShowReceipt(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRVShowReceipt", New Object() {userId, Pwd, DOB, AckNo, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetITRVShowReceiptAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String)
            Me.JALRIVIAGetITRVShowReceiptAsync(userId, Pwd, DOB, AckNo, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRVShowReceiptAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRVShowReceiptOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRVShowReceiptOperationCompleted = AddressOf Me.OnJALRIVIAGetITRVShowReceiptOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRVShowReceipt", New Object() {userId, Pwd, DOB, AckNo, SCode}, Me.JALRIVIAGetITRVShowReceiptOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRVShowReceiptOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRVShowReceiptCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRVShowReceiptCompleted(Me, New JALRIVIAGetITRVShowReceiptCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same layout as JALRIVIAGetITRVShowReceipt under its own operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRVShowReceipt_New", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRVShowReceipt_New(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRVShowReceipt_New", New Object() {userId, Pwd, DOB, AckNo, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetITRVShowReceipt_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String)
            Me.JALRIVIAGetITRVShowReceipt_NewAsync(userId, Pwd, DOB, AckNo, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRVShowReceipt_NewAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRVShowReceipt_NewOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRVShowReceipt_NewOperationCompleted = AddressOf Me.OnJALRIVIAGetITRVShowReceipt_NewOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRVShowReceipt_New", New Object() {userId, Pwd, DOB, AckNo, SCode}, Me.JALRIVIAGetITRVShowReceipt_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRVShowReceipt_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRVShowReceipt_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRVShowReceipt_NewCompleted(Me, New JALRIVIAGetITRVShowReceipt_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes four arguments with no year or acknowledgement number; SCode comes straight
        ''' after DOB.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetRefundStatus", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetRefundStatus(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetRefundStatus", New Object() {userId, Pwd, DOB, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetRefundStatusAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String)
            Me.JALRIVIAGetRefundStatusAsync(userId, Pwd, DOB, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetRefundStatusAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetRefundStatusOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetRefundStatusOperationCompleted = AddressOf Me.OnJALRIVIAGetRefundStatusOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetRefundStatus", New Object() {userId, Pwd, DOB, SCode}, Me.JALRIVIAGetRefundStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetRefundStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetRefundStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetRefundStatusCompleted(Me, New JALRIVIAGetRefundStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same four arguments, in the same order, as JALRIVIAGetRefundStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetReturns", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetReturns(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetReturns", New Object() {userId, Pwd, DOB, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetReturnsAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String)
            Me.JALRIVIAGetReturnsAsync(userId, Pwd, DOB, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetReturnsAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetReturnsOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetReturnsOperationCompleted = AddressOf Me.OnJALRIVIAGetReturnsOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetReturns", New Object() {userId, Pwd, DOB, SCode}, Me.JALRIVIAGetReturnsOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetReturnsOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetReturnsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetReturnsCompleted(Me, New JALRIVIAGetReturnsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same four arguments as JALRIVIAGetRefundStatus and returns one string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetCAList", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetCAList(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetCAList", New Object() {userId, Pwd, DOB, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetCAListAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String)
            Me.JALRIVIAGetCAListAsync(userId, Pwd, DOB, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetCAListAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetCAListOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetCAListOperationCompleted = AddressOf Me.OnJALRIVIAGetCAListOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetCAList", New Object() {userId, Pwd, DOB, SCode}, Me.JALRIVIAGetCAListOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetCAListOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetCAListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetCAListCompleted(Me, New JALRIVIAGetCAListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same four arguments as JALRIVIAGetCAList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetCAClientList", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetCAClientList(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetCAClientList", New Object() {userId, Pwd, DOB, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetCAClientListAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String)
            Me.JALRIVIAGetCAClientListAsync(userId, Pwd, DOB, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetCAClientListAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetCAClientListOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetCAClientListOperationCompleted = AddressOf Me.OnJALRIVIAGetCAClientListOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetCAClientList", New Object() {userId, Pwd, DOB, SCode}, Me.JALRIVIAGetCAClientListOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetCAClientListOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetCAClientListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetCAClientListCompleted(Me, New JALRIVIAGetCAClientListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes seven string arguments. MembershipNo, AssY and FormName sit between DOB and
        ''' SCode, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIADisEngageCA", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIADisEngageCA(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal MembershipNo As String, ByVal AssY As String, ByVal FormName As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIADisEngageCA", New Object() {userId, Pwd, DOB, MembershipNo, AssY, FormName, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIADisEngageCAAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal MembershipNo As String, ByVal AssY As String, ByVal FormName As String, ByVal SCode As String)
            Me.JALRIVIADisEngageCAAsync(userId, Pwd, DOB, MembershipNo, AssY, FormName, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIADisEngageCAAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal MembershipNo As String, ByVal AssY As String, ByVal FormName As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIADisEngageCAOperationCompleted Is Nothing) Then
                Me.JALRIVIADisEngageCAOperationCompleted = AddressOf Me.OnJALRIVIADisEngageCAOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIADisEngageCA", New Object() {userId, Pwd, DOB, MembershipNo, AssY, FormName, SCode}, Me.JALRIVIADisEngageCAOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIADisEngageCAOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIADisEngageCACompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIADisEngageCACompleted(Me, New JALRIVIADisEngageCACompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same four arguments as JALRIVIAGetRefundStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITaxProfile", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITaxProfile(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetITaxProfile", New Object() {userId, Pwd, DOB, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetITaxProfileAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String)
            Me.JALRIVIAGetITaxProfileAsync(userId, Pwd, DOB, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITaxProfileAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITaxProfileOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITaxProfileOperationCompleted = AddressOf Me.OnJALRIVIAGetITaxProfileOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITaxProfile", New Object() {userId, Pwd, DOB, SCode}, Me.JALRIVIAGetITaxProfileOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITaxProfileOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITaxProfileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITaxProfileCompleted(Me, New JALRIVIAGetITaxProfileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This sends eleven values. IsHtmlFormat and EnableSSl are sent as XML booleans and Port
        ''' as a 32-bit integer. The mail host, port and password are passed to the service as
        ''' ordinary arguments in this order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/SendEMail", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendEMail(ByVal MailFrom As String, ByVal MailFromName As String, ByVal MailTo As String, ByVal Subject As String, ByVal TextMessage As String, ByVal IsHtmlFormat As Boolean, ByVal Pwd As String, ByVal HostName As String, ByVal Port As Integer, ByVal EnableSSl As Boolean, ByVal SCODE As String) As String
            Dim results() As Object = Me.Invoke("SendEMail", New Object() {MailFrom, MailFromName, MailTo, Subject, TextMessage, IsHtmlFormat, Pwd, HostName, Port, EnableSSl, SCODE})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SendEMailAsync(ByVal MailFrom As String, ByVal MailFromName As String, ByVal MailTo As String, ByVal Subject As String, ByVal TextMessage As String, ByVal IsHtmlFormat As Boolean, ByVal Pwd As String, ByVal HostName As String, ByVal Port As Integer, ByVal EnableSSl As Boolean, ByVal SCODE As String)
            Me.SendEMailAsync(MailFrom, MailFromName, MailTo, Subject, TextMessage, IsHtmlFormat, Pwd, HostName, Port, EnableSSl, SCODE, Nothing)
        End Sub
        
        Public Overloads Sub SendEMailAsync(ByVal MailFrom As String, ByVal MailFromName As String, ByVal MailTo As String, ByVal Subject As String, ByVal TextMessage As String, ByVal IsHtmlFormat As Boolean, ByVal Pwd As String, ByVal HostName As String, ByVal Port As Integer, ByVal EnableSSl As Boolean, ByVal SCODE As String, ByVal userState As Object)
            If (Me.SendEMailOperationCompleted Is Nothing) Then
                Me.SendEMailOperationCompleted = AddressOf Me.OnSendEMailOperationCompleted
            End If
            Me.InvokeAsync("SendEMail", New Object() {MailFrom, MailFromName, MailTo, Subject, TextMessage, IsHtmlFormat, Pwd, HostName, Port, EnableSSl, SCODE}, Me.SendEMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendEMailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendEMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendEMailCompleted(Me, New SendEMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' MailToList is a string array and is sent as one element with one child per address.
        ''' Everything else matches SendEMail in order and type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/SendBulkEMail", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendBulkEMail(ByVal MailFrom As String, ByVal MailFromName As String, ByVal MailToList() As String, ByVal Subject As String, ByVal TextMessage As String, ByVal IsHtmlFormat As Boolean, ByVal Pwd As String, ByVal HostName As String, ByVal Port As Integer, ByVal EnableSSl As Boolean, ByVal SCODE As String) As String
            Dim results() As Object = Me.Invoke("SendBulkEMail", New Object() {MailFrom, MailFromName, MailToList, Subject, TextMessage, IsHtmlFormat, Pwd, HostName, Port, EnableSSl, SCODE})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SendBulkEMailAsync(ByVal MailFrom As String, ByVal MailFromName As String, ByVal MailToList() As String, ByVal Subject As String, ByVal TextMessage As String, ByVal IsHtmlFormat As Boolean, ByVal Pwd As String, ByVal HostName As String, ByVal Port As Integer, ByVal EnableSSl As Boolean, ByVal SCODE As String)
            Me.SendBulkEMailAsync(MailFrom, MailFromName, MailToList, Subject, TextMessage, IsHtmlFormat, Pwd, HostName, Port, EnableSSl, SCODE, Nothing)
        End Sub
        
        Public Overloads Sub SendBulkEMailAsync(ByVal MailFrom As String, ByVal MailFromName As String, ByVal MailToList() As String, ByVal Subject As String, ByVal TextMessage As String, ByVal IsHtmlFormat As Boolean, ByVal Pwd As String, ByVal HostName As String, ByVal Port As Integer, ByVal EnableSSl As Boolean, ByVal SCODE As String, ByVal userState As Object)
            If (Me.SendBulkEMailOperationCompleted Is Nothing) Then
                Me.SendBulkEMailOperationCompleted = AddressOf Me.OnSendBulkEMailOperationCompleted
            End If
            Me.InvokeAsync("SendBulkEMail", New Object() {MailFrom, MailFromName, MailToList, Subject, TextMessage, IsHtmlFormat, Pwd, HostName, Port, EnableSSl, SCODE}, Me.SendBulkEMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendBulkEMailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendBulkEMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendBulkEMailCompleted(Me, New SendBulkEMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' MNo is a Single, which holds whole numbers exactly only up to 16,777,216. Beyond that,
        ''' some values change on the way: 16,777,217 is sent as 16,777,216.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/GetJALRIVIAElect", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetJALRIVIAElect(ByVal MNo As Single, ByVal Mob As String) As String
            Dim results() As Object = Me.Invoke("GetJALRIVIAElect", New Object() {MNo, Mob})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetJALRIVIAElectAsync(ByVal MNo As Single, ByVal Mob As String)
            Me.GetJALRIVIAElectAsync(MNo, Mob, Nothing)
        End Sub
        
        Public Overloads Sub GetJALRIVIAElectAsync(ByVal MNo As Single, ByVal Mob As String, ByVal userState As Object)
            If (Me.GetJALRIVIAElectOperationCompleted Is Nothing) Then
                Me.GetJALRIVIAElectOperationCompleted = AddressOf Me.OnGetJALRIVIAElectOperationCompleted
            End If
            Me.InvokeAsync("GetJALRIVIAElect", New Object() {MNo, Mob}, Me.GetJALRIVIAElectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetJALRIVIAElectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetJALRIVIAElectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetJALRIVIAElectCompleted(Me, New GetJALRIVIAElectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DDate is sent as a plain string, and nothing on this side checks its format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/GetJALRIVIAElectDOBList", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetJALRIVIAElectDOBList(ByVal DDate As String, ByVal SCODE As String) As String
            Dim results() As Object = Me.Invoke("GetJALRIVIAElectDOBList", New Object() {DDate, SCODE})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetJALRIVIAElectDOBListAsync(ByVal DDate As String, ByVal SCODE As String)
            Me.GetJALRIVIAElectDOBListAsync(DDate, SCODE, Nothing)
        End Sub
        
        Public Overloads Sub GetJALRIVIAElectDOBListAsync(ByVal DDate As String, ByVal SCODE As String, ByVal userState As Object)
            If (Me.GetJALRIVIAElectDOBListOperationCompleted Is Nothing) Then
                Me.GetJALRIVIAElectDOBListOperationCompleted = AddressOf Me.OnGetJALRIVIAElectDOBListOperationCompleted
            End If
            Me.InvokeAsync("GetJALRIVIAElectDOBList", New Object() {DDate, SCODE}, Me.GetJALRIVIAElectDOBListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetJALRIVIAElectDOBListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetJALRIVIAElectDOBListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetJALRIVIAElectDOBListCompleted(Me, New GetJALRIVIAElectDOBListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes only Name and City; unlike most operations, it has no SCODE argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/GetJALRIVIAElectSearch", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetJALRIVIAElectSearch(ByVal Name As String, ByVal City As String) As String
            Dim results() As Object = Me.Invoke("GetJALRIVIAElectSearch", New Object() {Name, City})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetJALRIVIAElectSearchAsync(ByVal Name As String, ByVal City As String)
            Me.GetJALRIVIAElectSearchAsync(Name, City, Nothing)
        End Sub
        
        Public Overloads Sub GetJALRIVIAElectSearchAsync(ByVal Name As String, ByVal City As String, ByVal userState As Object)
            If (Me.GetJALRIVIAElectSearchOperationCompleted Is Nothing) Then
                Me.GetJALRIVIAElectSearchOperationCompleted = AddressOf Me.OnGetJALRIVIAElectSearchOperationCompleted
            End If
            Me.InvokeAsync("GetJALRIVIAElectSearch", New Object() {Name, City}, Me.GetJALRIVIAElectSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetJALRIVIAElectSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetJALRIVIAElectSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetJALRIVIAElectSearchCompleted(Me, New GetJALRIVIAElectSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes thirteen string arguments in a fixed order, with Msg last. Since all are
        ''' strings, an argument in the wrong slot compiles and is not caught here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/GetChatorium", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetChatorium(ByVal CId As String, ByVal UId As String, ByVal Pwd As String, ByVal IEMI As String, ByVal Network As String, ByVal mob As String, ByVal Scode As String, ByVal ACTION As String, ByVal GLTable As String, ByVal SConn As String, ByVal GLPid As String, ByVal ToID As String, ByVal Msg As String) As String
            Dim results() As Object = Me.Invoke("GetChatorium", New Object() {CId, UId, Pwd, IEMI, Network, mob, Scode, ACTION, GLTable, SConn, GLPid, ToID, Msg})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetChatoriumAsync(ByVal CId As String, ByVal UId As String, ByVal Pwd As String, ByVal IEMI As String, ByVal Network As String, ByVal mob As String, ByVal Scode As String, ByVal ACTION As String, ByVal GLTable As String, ByVal SConn As String, ByVal GLPid As String, ByVal ToID As String, ByVal Msg As String)
            Me.GetChatoriumAsync(CId, UId, Pwd, IEMI, Network, mob, Scode, ACTION, GLTable, SConn, GLPid, ToID, Msg, Nothing)
        End Sub
        
        Public Overloads Sub GetChatoriumAsync(ByVal CId As String, ByVal UId As String, ByVal Pwd As String, ByVal IEMI As String, ByVal Network As String, ByVal mob As String, ByVal Scode As String, ByVal ACTION As String, ByVal GLTable As String, ByVal SConn As String, ByVal GLPid As String, ByVal ToID As String, ByVal Msg As String, ByVal userState As Object)
            If (Me.GetChatoriumOperationCompleted Is Nothing) Then
                Me.GetChatoriumOperationCompleted = AddressOf Me.OnGetChatoriumOperationCompleted
            End If
            Me.InvokeAsync("GetChatorium", New Object() {CId, UId, Pwd, IEMI, Network, mob, Scode, ACTION, GLTable, SConn, GLPid, ToID, Msg}, Me.GetChatoriumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetChatoriumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetChatoriumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetChatoriumCompleted(Me, New GetChatoriumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This sends thirty-two arguments: seventeen strings, then ChkTarget and StandRem as Byte,
        ''' RemDateTime as String, ten Byte values, and two final strings. Each Byte holds 0 to 255
        ''' and is sent as an unsigned byte.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/EmgmtReminder", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmgmtReminder(ByVal CId As String, ByVal UId As String, ByVal Pwd As String, ByVal IEMI As String, ByVal Network As String, ByVal mob As String, ByVal Scode As String, ByVal ACTION As String, ByVal FormType As String, ByVal GLTable As String, ByVal SConn As String, ByVal GLPid As String, ByVal RemFor As String, ByVal Title As String, ByVal Desc As String, ByVal TargetDateTime As String, ByVal CurDateTime As String, ByVal ChkTarget As Byte, ByVal StandRem As Byte, ByVal RemDateTime As String, ByVal SmsImd As Byte, ByVal EmailImd As Byte, ByVal SmsOnDue As Byte, ByVal EmailOnDue As Byte, ByVal P1SmsOverDue As Byte, ByVal P1EmailOverDue As Byte, ByVal AlertSmsComp As Byte, ByVal EmailComp As Byte, ByVal AlertSmsOverDue As Byte, ByVal AlertEmailOverDue As Byte, ByVal SmsOverDue As String, ByVal EmailOverDue As String) As String
            Dim results() As Object = Me.Invoke("EmgmtReminder", New Object() {CId, UId, Pwd, IEMI, Network, mob, Scode, ACTION, FormType, GLTable, SConn, GLPid, RemFor, Title, Desc, TargetDateTime, CurDateTime, ChkTarget, StandRem, RemDateTime, SmsImd, EmailImd, SmsOnDue, EmailOnDue, P1SmsOverDue, P1EmailOverDue, AlertSmsComp, EmailComp, AlertSmsOverDue, AlertEmailOverDue, SmsOverDue, EmailOverDue})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub EmgmtReminderAsync(ByVal CId As String, ByVal UId As String, ByVal Pwd As String, ByVal IEMI As String, ByVal Network As String, ByVal mob As String, ByVal Scode As String, ByVal ACTION As String, ByVal FormType As String, ByVal GLTable As String, ByVal SConn As String, ByVal GLPid As String, ByVal RemFor As String, ByVal Title As String, ByVal Desc As String, ByVal TargetDateTime As String, ByVal CurDateTime As String, ByVal ChkTarget As Byte, ByVal StandRem As Byte, ByVal RemDateTime As String, ByVal SmsImd As Byte, ByVal EmailImd As Byte, ByVal SmsOnDue As Byte, ByVal EmailOnDue As Byte, ByVal P1SmsOverDue As Byte, ByVal P1EmailOverDue As Byte, ByVal AlertSmsComp As Byte, ByVal EmailComp As Byte, ByVal AlertSmsOverDue As Byte, ByVal AlertEmailOverDue As Byte, ByVal SmsOverDue As String, ByVal EmailOverDue As String)
            Me.EmgmtReminderAsync(CId, UId, Pwd, IEMI, Network, mob, Scode, ACTION, FormType, GLTable, SConn, GLPid, RemFor, Title, Desc, TargetDateTime, CurDateTime, ChkTarget, StandRem, RemDateTime, SmsImd, EmailImd, SmsOnDue, EmailOnDue, P1SmsOverDue, P1EmailOverDue, AlertSmsComp, EmailComp, AlertSmsOverDue, AlertEmailOverDue, SmsOverDue, EmailOverDue, Nothing)
        End Sub
        
        Public Overloads Sub EmgmtReminderAsync(ByVal CId As String, ByVal UId As String, ByVal Pwd As String, ByVal IEMI As String, ByVal Network As String, ByVal mob As String, ByVal Scode As String, ByVal ACTION As String, ByVal FormType As String, ByVal GLTable As String, ByVal SConn As String, ByVal GLPid As String, ByVal RemFor As String, ByVal Title As String, ByVal Desc As String, ByVal TargetDateTime As String, ByVal CurDateTime As String, ByVal ChkTarget As Byte, ByVal StandRem As Byte, ByVal RemDateTime As String, ByVal SmsImd As Byte, ByVal EmailImd As Byte, ByVal SmsOnDue As Byte, ByVal EmailOnDue As Byte, ByVal P1SmsOverDue As Byte, ByVal P1EmailOverDue As Byte, ByVal AlertSmsComp As Byte, ByVal EmailComp As Byte, ByVal AlertSmsOverDue As Byte, ByVal AlertEmailOverDue As Byte, ByVal SmsOverDue As String, ByVal EmailOverDue As String, ByVal userState As Object)
            If (Me.EmgmtReminderOperationCompleted Is Nothing) Then
                Me.EmgmtReminderOperationCompleted = AddressOf Me.OnEmgmtReminderOperationCompleted
            End If
            ' This array must list the thirty-two values in exactly the order of the parameter
            ' list. The serializer pairs them one to one.
            Me.InvokeAsync("EmgmtReminder", New Object() {CId, UId, Pwd, IEMI, Network, mob, Scode, ACTION, FormType, GLTable, SConn, GLPid, RemFor, Title, Desc, TargetDateTime, CurDateTime, ChkTarget, StandRem, RemDateTime, SmsImd, EmailImd, SmsOnDue, EmailOnDue, P1SmsOverDue, P1EmailOverDue, AlertSmsComp, EmailComp, AlertSmsOverDue, AlertEmailOverDue, SmsOverDue, EmailOverDue}, Me.EmgmtReminderOperationCompleted, userState)
        End Sub
        
        Private Sub OnEmgmtReminderOperationCompleted(ByVal arg As Object)
            If (Not (Me.EmgmtReminderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EmgmtReminderCompleted(Me, New EmgmtReminderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fbool is a Byte, not a Boolean, so any value from 0 to 255 is sent as given. The reply
        ''' is base64 bytes, grown by a third on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITRForm_Pdf", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITRForm_Pdf(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal assYear As String, ByVal Fbool As Byte, ByVal SCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("JALRIVIAGetITRForm_Pdf", New Object() {userId, Pwd, DOB, AckNo, assYear, Fbool, SCode})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub JALRIVIAGetITRForm_PdfAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal assYear As String, ByVal Fbool As Byte, ByVal SCode As String)
            Me.JALRIVIAGetITRForm_PdfAsync(userId, Pwd, DOB, AckNo, assYear, Fbool, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITRForm_PdfAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal assYear As String, ByVal Fbool As Byte, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITRForm_PdfOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITRForm_PdfOperationCompleted = AddressOf Me.OnJALRIVIAGetITRForm_PdfOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITRForm_Pdf", New Object() {userId, Pwd, DOB, AckNo, assYear, Fbool, SCode}, Me.JALRIVIAGetITRForm_PdfOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITRForm_PdfOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITRForm_PdfCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITRForm_PdfCompleted(Me, New JALRIVIAGetITRForm_PdfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ArrParam is a single string, not an array; any list has to be packed into it by the
        ''' caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/TANBasedViewChallan", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TANBasedViewChallan(ByVal Tan As String, ByVal Fdate As String, ByVal Tdate As String, ByVal ArrParam As String, ByVal SCODE As String) As String
            Dim results() As Object = Me.Invoke("TANBasedViewChallan", New Object() {Tan, Fdate, Tdate, ArrParam, SCODE})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TANBasedViewChallanAsync(ByVal Tan As String, ByVal Fdate As String, ByVal Tdate As String, ByVal ArrParam As String, ByVal SCODE As String)
            Me.TANBasedViewChallanAsync(Tan, Fdate, Tdate, ArrParam, SCODE, Nothing)
        End Sub
        
        Public Overloads Sub TANBasedViewChallanAsync(ByVal Tan As String, ByVal Fdate As String, ByVal Tdate As String, ByVal ArrParam As String, ByVal SCODE As String, ByVal userState As Object)
            If (Me.TANBasedViewChallanOperationCompleted Is Nothing) Then
                Me.TANBasedViewChallanOperationCompleted = AddressOf Me.OnTANBasedViewChallanOperationCompleted
            End If
            Me.InvokeAsync("TANBasedViewChallan", New Object() {Tan, Fdate, Tdate, ArrParam, SCODE}, Me.TANBasedViewChallanOperationCompleted, userState)
        End Sub
        
        Private Sub OnTANBasedViewChallanOperationCompleted(ByVal arg As Object)
            If (Not (Me.TANBasedViewChallanCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TANBasedViewChallanCompleted(Me, New TANBasedViewChallanCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes three strings in the order Tan, RRN, SCode and returns one string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetRRNReceipt", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetRRNReceipt(ByVal Tan As String, ByVal RRN As String, ByVal SCode As String) As String
            Dim results() As Object = Me.Invoke("JALRIVIAGetRRNReceipt", New Object() {Tan, RRN, SCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub JALRIVIAGetRRNReceiptAsync(ByVal Tan As String, ByVal RRN As String, ByVal SCode As String)
            Me.JALRIVIAGetRRNReceiptAsync(Tan, RRN, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetRRNReceiptAsync(ByVal Tan As String, ByVal RRN As String, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetRRNReceiptOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetRRNReceiptOperationCompleted = AddressOf Me.OnJALRIVIAGetRRNReceiptOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetRRNReceipt", New Object() {Tan, RRN, SCode}, Me.JALRIVIAGetRRNReceiptOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetRRNReceiptOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetRRNReceiptCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetRRNReceiptCompleted(Me, New JALRIVIAGetRRNReceiptCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same seven arguments, in the same order and with the same types, as
        ''' JALRIVIAGetITRForm_Pdf, and also returns base64 bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("lanlefen.in/JALRIVIAGetITR_XML", RequestNamespace:="lanlefen.in", ResponseNamespace:="lanlefen.in", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function JALRIVIAGetITR_XML(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal assYear As String, ByVal Fbool As Byte, ByVal SCode As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("JALRIVIAGetITR_XML", New Object() {userId, Pwd, DOB, AckNo, assYear, Fbool, SCode})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub JALRIVIAGetITR_XMLAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal assYear As String, ByVal Fbool As Byte, ByVal SCode As String)
            Me.JALRIVIAGetITR_XMLAsync(userId, Pwd, DOB, AckNo, assYear, Fbool, SCode, Nothing)
        End Sub
        
        Public Overloads Sub JALRIVIAGetITR_XMLAsync(ByVal userId As String, ByVal Pwd As String, ByVal DOB As String, ByVal AckNo As String, ByVal assYear As String, ByVal Fbool As Byte, ByVal SCode As String, ByVal userState As Object)
            If (Me.JALRIVIAGetITR_XMLOperationCompleted Is Nothing) Then
                Me.JALRIVIAGetITR_XMLOperationCompleted = AddressOf Me.OnJALRIVIAGetITR_XMLOperationCompleted
            End If
            Me.InvokeAsync("JALRIVIAGetITR_XML", New Object() {userId, Pwd, DOB, AckNo, assYear, Fbool, SCode}, Me.JALRIVIAGetITR_XMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnJALRIVIAGetITR_XMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.JALRIVIAGetITR_XMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent JALRIVIAGetITR_XMLCompleted(Me, New JALRIVIAGetITR_XMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This only forwards to the base method. To cancel a call, userState must be the same
        ''' object that was given to its Async overload.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' This decides whether an address points at a service on this machine, which drives the
        ''' automatic credential choice above. Nothing counts as not local.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed address. A bad
            ' settings value or Url assignment therefore fails here, before any request is sent.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

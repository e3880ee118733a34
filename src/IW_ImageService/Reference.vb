Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace IW_ImageService
    
    ''' <summary>
    ''' The binding name and namespace must match the service description for requests to be
    ''' accepted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ImageServiceSoap", [Namespace]:="http://203.0.113.10/")>  _
    Public Class ImageService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these fields stays Nothing until the first asynchronous call of its operation.
        ''' </summary>
        Private GetDigitalSigImageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Once set, this points at OnGetSigImageOperationCompleted. The GetSigImageAsync overload
        ''' that takes a state is its only writer, and the shorter overload reaches it through that
        ''' one.
        ''' </summary>
        Private GetSigImageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only the state-taking ValidateDigitalSigAsync overload writes this, setting it to
        ''' OnValidateDigitalSigOperationCompleted. It is then handed to InvokeAsync on every later
        ''' ValidateDigitalSig call.
        ''' </summary>
        Private ValidateDigitalSigOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only the GetWordPasswordAsync overload with a state argument writes this, and it always
        ''' targets OnGetWordPasswordOperationCompleted.
        ''' </summary>
        Private GetWordPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Only getUserAsync with a state argument writes this. It targets
        ''' OngetUserOperationCompleted, which raises getUserCompleted.
        ''' </summary>
        Private getUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Both getUser and getUserNoForm return userinfo, but they share no delegate. Each keeps
        ''' its own completion path and its own event.
        ''' </summary>
        Private getUserNoFormOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnGetFormFieldsOperationCompleted once the state-taking GetFormFieldsAsync
        ''' overload has run.
        ''' </summary>
        Private GetFormFieldsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnGetDataTrackValuesOperationCompleted. It is separate from the
        ''' DataTrackValExists delegate, so each operation raises only its own event.
        ''' </summary>
        Private GetDataTrackValuesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnDataTrackValExistsOperationCompleted once DataTrackValExistsAsync with a state
        ''' has run.
        ''' </summary>
        Private DataTrackValExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnSetUserSigOperationCompleted. SetUserSigAsync assigns it before the first
        ''' upload is started.
        ''' </summary>
        Private SetUserSigOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnGetWordSigOperationCompleted once GetWordSigAsync with a state has run.
        ''' </summary>
        Private GetWordSigOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnGetLastKeyValOperationCompleted once GetLastKeyValAsync with a state has run.
        ''' </summary>
        Private GetLastKeyValOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnCanIApproveOperationCompleted once CanIApproveAsync with a state has run.
        ''' </summary>
        Private CanIApproveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnApproveFormOperationCompleted once ApproveFormAsync with a state has run.
        ''' </summary>
        Private ApproveFormOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Targets OnRemoveDocumentOperationCompleted once RemoveDocumentAsync with a state has
        ''' run.
        ''' </summary>
        Private RemoveDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This becomes True once the credential choice is treated as the caller's: either
        ''' UseDefaultCredentials was assigned, or the starting address was not local. While it is
        ''' False, the Url setter may clear default credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The address comes from application settings, so the endpoint is changed there rather
        ''' than in this class.
        ''' </summary>
        Public Sub New()
            ' The base protocol object must exist before the Url below is assigned, because the
            ' Url setter reads MyBase.Url and MyBase.UseDefaultCredentials.
            MyBase.New
            ' This goes through the shadowed Url setter, so the credential rule below also applies
            ' to the first assignment.
            Me.Url = Global.SOLVADEX.My.MySettings.Default.SOLVADEX_IW_ImageService_ImageService
            ' Local here means the rule in IsLocalFileSystemWebService: host localhost on port
            ' 1024 or higher. With a local setting the client sends the current Windows
            ' credentials. With any other setting the base default stays in place.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property also sets
                ' useDefaultCredentialsSetExplicitly to True, so the next line must come after
                ' this one.
                Me.UseDefaultCredentials = true
                ' Resetting the flag marks the True above as a default rather than a caller
                ' choice, so a later move to a non-local Url switches default credentials off
                ' again. Swapping these two lines would leave the flag True and keep the
                ' credentials on for good.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting address the flag is set at once, so later Url changes
                ' never touch the credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property instead of overriding it. Code that holds this object as
        ''' SoapHttpClientProtocol or another base type writes the base Url directly and skips the
        ''' credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' The getter and setter both use the base storage. The value read here is
                ' therefore the one requests go to, whichever reference type assigned it.
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when all three tests hold: the current address is
                ' local, the caller never chose credentials, and the new address is not local.
                ' Example: start at a localhost address on port 8080 with the flag False.
                ' Assigning a remote host clears UseDefaultCredentials, while assigning a
                ' localhost address on port 9000 keeps it. Once the caller has set
                ' UseDefaultCredentials, neither assignment changes it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing the base property skips the shadowed setter. That setter would set
                    ' useDefaultCredentialsSetExplicitly to True and stop later Url changes from
                    ' adjusting credentials.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the test, because the test reads the old
                ' address from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is also Shadows. Assigning through a base-class reference changes the credentials
        ''' without setting the explicit flag, so a later Url change may still clear them.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reads the base value, which the constructor and the Url setter may have changed
                ' without going through this property.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base property is the one the protocol consults when it sends requests. This
                ' setter only adds the flag update to it.
                MyBase.UseDefaultCredentials = value
                ' Recording the assignment means the Url setter never again clears credentials
                ' chosen by the caller, whatever value was assigned.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from OnGetDigitalSigImageOperationCompleted, after an asynchronous
        ''' GetDigitalSigImage call finishes, fails or is cancelled. The blocking GetDigitalSigImage
        ''' never raises it.
        ''' </summary>
        Public Event GetDigitalSigImageCompleted As GetDigitalSigImageCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnGetSigImageOperationCompleted. Its event args carry the same Error,
        ''' Cancelled and UserState values the base protocol reported.
        ''' </summary>
        Public Event GetSigImageCompleted As GetSigImageCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for calls started with ValidateDigitalSigAsync. A handler attached after the
        ''' call has completed does not see it.
        ''' </summary>
        Public Event ValidateDigitalSigCompleted As ValidateDigitalSigCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnGetWordPasswordOperationCompleted.
        ''' </summary>
        Public Event GetWordPasswordCompleted As GetWordPasswordCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OngetUserOperationCompleted. Calls to getUserNoForm raise
        ''' getUserNoFormCompleted instead, although both deliver a userinfo result.
        ''' </summary>
        Public Event getUserCompleted As getUserCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OngetUserNoFormOperationCompleted.
        ''' </summary>
        Public Event getUserNoFormCompleted As getUserNoFormCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnGetFormFieldsOperationCompleted.
        ''' </summary>
        Public Event GetFormFieldsCompleted As GetFormFieldsCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnGetDataTrackValuesOperationCompleted.
        ''' </summary>
        Public Event GetDataTrackValuesCompleted As GetDataTrackValuesCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnDataTrackValExistsOperationCompleted.
        ''' </summary>
        Public Event DataTrackValExistsCompleted As DataTrackValExistsCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnSetUserSigOperationCompleted, after the upload has been answered, has
        ''' failed or has been cancelled.
        ''' </summary>
        Public Event SetUserSigCompleted As SetUserSigCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnGetWordSigOperationCompleted.
        ''' </summary>
        Public Event GetWordSigCompleted As GetWordSigCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnGetLastKeyValOperationCompleted.
        ''' </summary>
        Public Event GetLastKeyValCompleted As GetLastKeyValCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnCanIApproveOperationCompleted.
        ''' </summary>
        Public Event CanIApproveCompleted As CanIApproveCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnApproveFormOperationCompleted.
        ''' </summary>
        Public Event ApproveFormCompleted As ApproveFormCompletedEventHandler
        
        ''' <summary>
        ''' Raised only from OnRemoveDocumentOperationCompleted.
        ''' </summary>
        Public Event RemoveDocumentCompleted As RemoveDocumentCompletedEventHandler
        
        ''' <summary>
        ''' With literal, wrapped document style, the parameter names and their order become the
        ''' element names and sequence in the request body. Renaming or reordering parameters here
        ''' changes the message the service receives. The action URI and both namespaces must match
        ''' the service description exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetDigitalSigImage", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDigitalSigImage(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal strSigPass As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke blocks until the response arrives. It throws SoapException when the service
            ' returns a fault and WebException on a transport failure. results(0) holds the
            ' deserialized return value.
            Dim results() As Object = Me.Invoke("GetDigitalSigImage", New Object() {strAccess, nOwnerID, nUserID, strSigPass})
            ' The base64 text in the response is already decoded to bytes here. The cast depends
            ' on the response element matching the declared return type.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below, so the lazy delegate setup and the InvokeAsync call live
        ''' in one place.
        ''' </summary>
        Public Overloads Sub GetDigitalSigImageAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal strSigPass As String)
            ' This passes Nothing as the state. Two calls through the short overloads on one
            ' instance, even for different operations, share that state and cannot be pending
            ' together.
            Me.GetDigitalSigImageAsync(strAccess, nOwnerID, nUserID, strSigPass, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is created on the first call and reused by every later one.
        ''' InvokeAsync returns at once. The completion is posted through the synchronization
        ''' context captured at this call, so in Windows Forms a call made on the UI thread raises
        ''' its event on that thread. userState identifies the call for CancelAsync, and calls
        ''' pending at the same time on this instance must each use a different state.
        ''' </summary>
        Public Overloads Sub GetDigitalSigImageAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal strSigPass As String, ByVal userState As Object)
            ' This test keeps one delegate per instance instead of allocating one per call. The
            ' delegate is only handed to InvokeAsync and is never compared or removed.
            If (Me.GetDigitalSigImageOperationCompleted Is Nothing) Then
                ' AddressOf binds to this instance, so the completion runs against the same client
                ' whose events the caller subscribed to.
                Me.GetDigitalSigImageOperationCompleted = AddressOf Me.OnGetDigitalSigImageOperationCompleted
            End If
            ' A new argument array is built for every call, in the same order as the parameters of
            ' the blocking method.
            Me.InvokeAsync("GetDigitalSigImage", New Object() {strAccess, nOwnerID, nUserID, strSigPass}, Me.GetDigitalSigImageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this through the delegate stored in
        ''' GetDigitalSigImageOperationCompleted. It runs on the captured synchronization context,
        ''' once for each call that finishes, fails or is cancelled.
        ''' </summary>
        Private Sub OnGetDigitalSigImageOperationCompleted(ByVal arg As Object)
            ' This check reads the event's hidden backing field. With no handler attached, the
            ' outcome of the call, including any error, is dropped without notice.
            If (Not (Me.GetDigitalSigImageCompletedEvent) Is Nothing) Then
                ' The base protocol passes the completion data as an Object. It is cast back here
                ' so its four parts can be copied into the typed event args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed along, and the call's return value sits at
                ' index 0, as in the blocking method. Error is Nothing on success, and Cancelled
                ' is True when CancelAsync stopped the call.
                RaiseEvent GetDigitalSigImageCompleted(Me, New GetDigitalSigImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the same signature-image request as GetDigitalSigImage but without the signature
        ''' password, so the request wrapper holds three child elements instead of four.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetSigImage", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSigImage(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The array order strAccess, nOwnerID, nUserID must match the parameter order, because
            ' the serializer maps positions to the declared parameters.
            Dim results() As Object = Me.Invoke("GetSigImage", New Object() {strAccess, nOwnerID, nUserID})
            ' When results(0) is Nothing, the cast returns Nothing rather than an empty array.
            ' Test for Nothing before reading the length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the state. The rules of the state-taking overload apply.
        ''' </summary>
        Public Overloads Sub GetSigImageAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer)
            Me.GetSigImageAsync(strAccess, nOwnerID, nUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Works the same way as GetDigitalSigImageAsync: the delegate is created lazily, a new
        ''' argument array is built, and the method returns at once.
        ''' </summary>
        Public Overloads Sub GetSigImageAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal userState As Object)
            If (Me.GetSigImageOperationCompleted Is Nothing) Then
                Me.GetSigImageOperationCompleted = AddressOf Me.OnGetSigImageOperationCompleted
            End If
            ' InvokeAsync uses the operation name to find the method whose SoapDocumentMethod
            ' attribute describes the request. The name must therefore match GetSigImage exactly.
            Me.InvokeAsync("GetSigImage", New Object() {strAccess, nOwnerID, nUserID}, Me.GetSigImageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a GetSigImage call started with GetSigImageAsync ends. It does nothing if no
        ''' handler is attached at that moment.
        ''' </summary>
        Private Sub OnGetSigImageOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSigImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the same four completion values as the GetDigitalSigImage handler, so
                ' handlers for both events can be written the same way.
                RaiseEvent GetSigImageCompleted(Me, New GetSigImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same four arguments as GetDigitalSigImage, in the same order, but returns a
        ''' String instead of image bytes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/ValidateDigitalSig", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateDigitalSig(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal strSigPass As String) As String
            ' Invoke finds the method named "ValidateDigitalSig" on this class and reads its
            ' attribute to build the request. Renaming the method without changing this string
            ' breaks the call.
            Dim results() As Object = Me.Invoke("ValidateDigitalSig", New Object() {strAccess, nOwnerID, nUserID, strSigPass})
            ' A missing string value comes back as Nothing, and the cast does not turn it into an
            ' empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Short form that passes Nothing as the state.
        ''' </summary>
        Public Overloads Sub ValidateDigitalSigAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal strSigPass As String)
            Me.ValidateDigitalSigAsync(strAccess, nOwnerID, nUserID, strSigPass, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the same request as the blocking ValidateDigitalSig without waiting. The result
        ''' reaches ValidateDigitalSigCompleted handlers.
        ''' </summary>
        Public Overloads Sub ValidateDigitalSigAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal strSigPass As String, ByVal userState As Object)
            If (Me.ValidateDigitalSigOperationCompleted Is Nothing) Then
                Me.ValidateDigitalSigOperationCompleted = AddressOf Me.OnValidateDigitalSigOperationCompleted
            End If
            Me.InvokeAsync("ValidateDigitalSig", New Object() {strAccess, nOwnerID, nUserID, strSigPass}, Me.ValidateDigitalSigOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ValidateDigitalSigCompleted only if a handler is attached when the call
        ''' completes.
        ''' </summary>
        Private Sub OnValidateDigitalSigOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidateDigitalSigCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidateDigitalSigCompleted(Me, New ValidateDigitalSigCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the only operation in this class that takes just the access string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetWordPassword", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWordPassword(ByVal strAccess As String) As String
            Dim results() As Object = Me.Invoke("GetWordPassword", New Object() {strAccess})
            ' The returned text is passed straight to the caller. Nothing in this class stores or
            ' caches it.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetWordPasswordAsync(ByVal strAccess As String)
            Me.GetWordPasswordAsync(strAccess, Nothing)
        End Sub
        
        ''' <summary>
        ''' The single argument is still wrapped in an array, because InvokeAsync always takes the
        ''' parameters as an Object array.
        ''' </summary>
        Public Overloads Sub GetWordPasswordAsync(ByVal strAccess As String, ByVal userState As Object)
            If (Me.GetWordPasswordOperationCompleted Is Nothing) Then
                Me.GetWordPasswordOperationCompleted = AddressOf Me.OnGetWordPasswordOperationCompleted
            End If
            Me.InvokeAsync("GetWordPassword", New Object() {strAccess}, Me.GetWordPasswordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetWordPasswordCompleted only if a handler is attached when the call completes.
        ''' </summary>
        Private Sub OnGetWordPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWordPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWordPasswordCompleted(Me, New GetWordPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' getUser adds a form ID to the user name and password. getUserNoForm sends the same first
        ''' three arguments without it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/getUser", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUser(ByVal strAccess As String, ByVal strUser As String, ByVal strPass As String, ByVal nFormID As Integer) As userinfo
            ' The Integer nFormID is boxed into the Object array and serialized as an integer
            ' element.
            Dim results() As Object = Me.Invoke("getUser", New Object() {strAccess, strUser, strPass, nFormID})
            ' The cast needs the response to deserialize into the userinfo type. A Nothing result
            ' passes through as Nothing.
            Return CType(results(0),userinfo)
        End Function
        
        Public Overloads Sub getUserAsync(ByVal strAccess As String, ByVal strUser As String, ByVal strPass As String, ByVal nFormID As Integer)
            Me.getUserAsync(strAccess, strUser, strPass, nFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other state-taking overloads. The four request values keep the order
        ''' of the blocking getUser.
        ''' </summary>
        Public Overloads Sub getUserAsync(ByVal strAccess As String, ByVal strUser As String, ByVal strPass As String, ByVal nFormID As Integer, ByVal userState As Object)
            If (Me.getUserOperationCompleted Is Nothing) Then
                Me.getUserOperationCompleted = AddressOf Me.OngetUserOperationCompleted
            End If
            Me.InvokeAsync("getUser", New Object() {strAccess, strUser, strPass, nFormID}, Me.getUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getUserCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OngetUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.getUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getUserCompleted(Me, New getUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the same userinfo type as getUser, so one code path can handle both results.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/getUserNoForm", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUserNoForm(ByVal strAccess As String, ByVal strUser As String, ByVal strPass As String) As userinfo
            ' Sends only three elements. The service receives no form ID for this operation.
            Dim results() As Object = Me.Invoke("getUserNoForm", New Object() {strAccess, strUser, strPass})
            Return CType(results(0),userinfo)
        End Function
        
        Public Overloads Sub getUserNoFormAsync(ByVal strAccess As String, ByVal strUser As String, ByVal strPass As String)
            Me.getUserNoFormAsync(strAccess, strUser, strPass, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts getUserNoForm without waiting. The outcome arrives through
        ''' getUserNoFormCompleted.
        ''' </summary>
        Public Overloads Sub getUserNoFormAsync(ByVal strAccess As String, ByVal strUser As String, ByVal strPass As String, ByVal userState As Object)
            If (Me.getUserNoFormOperationCompleted Is Nothing) Then
                Me.getUserNoFormOperationCompleted = AddressOf Me.OngetUserNoFormOperationCompleted
            End If
            Me.InvokeAsync("getUserNoForm", New Object() {strAccess, strUser, strPass}, Me.getUserNoFormOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises getUserNoFormCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OngetUserNoFormOperationCompleted(ByVal arg As Object)
            If (Not (Me.getUserNoFormCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getUserNoFormCompleted(Me, New getUserNoFormCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The returned DataSet is deserialized from the response XML, so each call yields a
        ''' separate DataSet instance.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetFormFields", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFormFields(ByVal strAccess As String, ByVal nFormID As Integer, ByVal nOwnerID As Integer) As System.Data.DataSet
            ' The IDs go form then owner, the same order DataTrackValExists uses and the reverse
            ' of GetDataTrackValues.
            Dim results() As Object = Me.Invoke("GetFormFields", New Object() {strAccess, nFormID, nOwnerID})
            ' A Nothing result passes through the cast unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetFormFieldsAsync(ByVal strAccess As String, ByVal nFormID As Integer, ByVal nOwnerID As Integer)
            Me.GetFormFieldsAsync(strAccess, nFormID, nOwnerID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other state-taking overloads. The form and owner IDs keep the order
        ''' of the blocking GetFormFields.
        ''' </summary>
        Public Overloads Sub GetFormFieldsAsync(ByVal strAccess As String, ByVal nFormID As Integer, ByVal nOwnerID As Integer, ByVal userState As Object)
            If (Me.GetFormFieldsOperationCompleted Is Nothing) Then
                Me.GetFormFieldsOperationCompleted = AddressOf Me.OnGetFormFieldsOperationCompleted
            End If
            Me.InvokeAsync("GetFormFields", New Object() {strAccess, nFormID, nOwnerID}, Me.GetFormFieldsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFormFieldsCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnGetFormFieldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFormFieldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFormFieldsCompleted(Me, New GetFormFieldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' strKeyVal goes out as a string element and the two IDs as integer elements, in the order
        ''' key, owner, form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetDataTrackValues", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTrackValues(ByVal strAccess As String, ByVal strKeyVal As String, ByVal nOwnerID As Integer, ByVal nFormID As Integer) As System.Data.DataSet
            ' This array order must match the parameter list above, not the order used by
            ' GetFormFields.
            Dim results() As Object = Me.Invoke("GetDataTrackValues", New Object() {strAccess, strKeyVal, nOwnerID, nFormID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Short form that passes Nothing as the state.
        ''' </summary>
        Public Overloads Sub GetDataTrackValuesAsync(ByVal strAccess As String, ByVal strKeyVal As String, ByVal nOwnerID As Integer, ByVal nFormID As Integer)
            Me.GetDataTrackValuesAsync(strAccess, strKeyVal, nOwnerID, nFormID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetDataTrackValues without waiting. The argument array keeps the key, owner, form
        ''' order.
        ''' </summary>
        Public Overloads Sub GetDataTrackValuesAsync(ByVal strAccess As String, ByVal strKeyVal As String, ByVal nOwnerID As Integer, ByVal nFormID As Integer, ByVal userState As Object)
            If (Me.GetDataTrackValuesOperationCompleted Is Nothing) Then
                Me.GetDataTrackValuesOperationCompleted = AddressOf Me.OnGetDataTrackValuesOperationCompleted
            End If
            Me.InvokeAsync("GetDataTrackValues", New Object() {strAccess, strKeyVal, nOwnerID, nFormID}, Me.GetDataTrackValuesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDataTrackValuesCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnGetDataTrackValuesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTrackValuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTrackValuesCompleted(Me, New GetDataTrackValuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/DataTrackValExists", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DataTrackValExists(ByVal strAccess As String, ByVal nFormID As Integer, ByVal nOwnerID As Integer, ByVal strKeyVal As String) As Boolean
            ' The argument order here is form, owner, key. GetDataTrackValues uses key, owner,
            ' form. Both take two Integers, so swapping nFormID and nOwnerID at a call site still
            ' compiles and queries the wrong record.
            Dim results() As Object = Me.Invoke("DataTrackValExists", New Object() {strAccess, nFormID, nOwnerID, strKeyVal})
            ' With Option Strict Off, CType of Nothing to Boolean gives False, so a response with
            ' no value reads the same as a real False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DataTrackValExistsAsync(ByVal strAccess As String, ByVal nFormID As Integer, ByVal nOwnerID As Integer, ByVal strKeyVal As String)
            Me.DataTrackValExistsAsync(strAccess, nFormID, nOwnerID, strKeyVal, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array here also uses form, owner, key, matching the blocking
        ''' DataTrackValExists.
        ''' </summary>
        Public Overloads Sub DataTrackValExistsAsync(ByVal strAccess As String, ByVal nFormID As Integer, ByVal nOwnerID As Integer, ByVal strKeyVal As String, ByVal userState As Object)
            If (Me.DataTrackValExistsOperationCompleted Is Nothing) Then
                Me.DataTrackValExistsOperationCompleted = AddressOf Me.OnDataTrackValExistsOperationCompleted
            End If
            Me.InvokeAsync("DataTrackValExists", New Object() {strAccess, nFormID, nOwnerID, strKeyVal}, Me.DataTrackValExistsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DataTrackValExistsCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnDataTrackValExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DataTrackValExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DataTrackValExistsCompleted(Me, New DataTrackValExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The image bytes travel as base64 text, which grows the request by about a third. A
        ''' 30,000-byte image becomes 40,000 characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/SetUserSig", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUserSig(ByVal strAccess As String, ByVal nUserID As Integer, ByVal nOwnerID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal sig As Byte()) As String
            ' The serializer encodes sig to base64 text as the request is written, because the
            ' parameter carries the base64Binary data type.
            Dim results() As Object = Me.Invoke("SetUserSig", New Object() {strAccess, nUserID, nOwnerID, sig})
            ' The service's reply to the upload comes back as a String. Nothing passes through the
            ' cast unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The async overloads lack the base64Binary attribute on sig. The encoding still follows
        ''' the blocking SetUserSig, whose attributes InvokeAsync finds by the operation name.
        ''' </summary>
        Public Overloads Sub SetUserSigAsync(ByVal strAccess As String, ByVal nUserID As Integer, ByVal nOwnerID As Integer, ByVal sig() As Byte)
            Me.SetUserSigAsync(strAccess, nUserID, nOwnerID, sig, Nothing)
        End Sub
        
        Public Overloads Sub SetUserSigAsync(ByVal strAccess As String, ByVal nUserID As Integer, ByVal nOwnerID As Integer, ByVal sig() As Byte, ByVal userState As Object)
            If (Me.SetUserSigOperationCompleted Is Nothing) Then
                Me.SetUserSigOperationCompleted = AddressOf Me.OnSetUserSigOperationCompleted
            End If
            ' The byte array goes into the argument array as is and is encoded only when the
            ' request is sent.
            Me.InvokeAsync("SetUserSig", New Object() {strAccess, nUserID, nOwnerID, sig}, Me.SetUserSigOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetUserSigCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnSetUserSigOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUserSigCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUserSigCompleted(Me, New SetUserSigCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the access string and the owner ID, and returns a DataSet deserialized from
        ''' the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetWordSig", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWordSig(ByVal strAccess As String, ByVal nOwnerID As Integer) As System.Data.DataSet
            ' Two-element argument array in the order of the parameters above.
            Dim results() As Object = Me.Invoke("GetWordSig", New Object() {strAccess, nOwnerID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetWordSigAsync(ByVal strAccess As String, ByVal nOwnerID As Integer)
            Me.GetWordSigAsync(strAccess, nOwnerID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetWordSig without waiting. The DataSet arrives through GetWordSigCompleted.
        ''' </summary>
        Public Overloads Sub GetWordSigAsync(ByVal strAccess As String, ByVal nOwnerID As Integer, ByVal userState As Object)
            If (Me.GetWordSigOperationCompleted Is Nothing) Then
                Me.GetWordSigOperationCompleted = AddressOf Me.OnGetWordSigOperationCompleted
            End If
            Me.InvokeAsync("GetWordSig", New Object() {strAccess, nOwnerID}, Me.GetWordSigOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetWordSigCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnGetWordSigOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWordSigCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWordSigCompleted(Me, New GetWordSigCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by user ID alone and returns the LastKeyVal type rather than a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/GetLastKeyVal", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastKeyVal(ByVal strAccess As String, ByVal nUserID As Integer) As LastKeyVal
            Dim results() As Object = Me.Invoke("GetLastKeyVal", New Object() {strAccess, nUserID})
            ' The cast needs the response to deserialize into LastKeyVal. A Nothing result passes
            ' through unchanged.
            Return CType(results(0),LastKeyVal)
        End Function
        
        Public Overloads Sub GetLastKeyValAsync(ByVal strAccess As String, ByVal nUserID As Integer)
            Me.GetLastKeyValAsync(strAccess, nUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetLastKeyVal without waiting. The result arrives through GetLastKeyValCompleted.
        ''' </summary>
        Public Overloads Sub GetLastKeyValAsync(ByVal strAccess As String, ByVal nUserID As Integer, ByVal userState As Object)
            If (Me.GetLastKeyValOperationCompleted Is Nothing) Then
                Me.GetLastKeyValOperationCompleted = AddressOf Me.OnGetLastKeyValOperationCompleted
            End If
            Me.InvokeAsync("GetLastKeyVal", New Object() {strAccess, nUserID}, Me.GetLastKeyValOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetLastKeyValCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnGetLastKeyValOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastKeyValCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastKeyValCompleted(Me, New GetLastKeyValCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/CanIApprove", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanIApprove(ByVal strAccess As String, ByVal nSTBID As Integer, ByVal nOwnerID As Integer, ByVal nUserID As Integer) As Boolean
            ' nSTBID, nOwnerID and nUserID are all Integers, so arguments passed in the wrong
            ' order still compile.
            Dim results() As Object = Me.Invoke("CanIApprove", New Object() {strAccess, nSTBID, nOwnerID, nUserID})
            ' CType of Nothing to Boolean gives False here too, so a response with no value reads
            ' as False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CanIApproveAsync(ByVal strAccess As String, ByVal nSTBID As Integer, ByVal nOwnerID As Integer, ByVal nUserID As Integer)
            Me.CanIApproveAsync(strAccess, nSTBID, nOwnerID, nUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three Integer IDs keep the order nSTBID, nOwnerID, nUserID, as in the blocking
        ''' CanIApprove.
        ''' </summary>
        Public Overloads Sub CanIApproveAsync(ByVal strAccess As String, ByVal nSTBID As Integer, ByVal nOwnerID As Integer, ByVal nUserID As Integer, ByVal userState As Object)
            If (Me.CanIApproveOperationCompleted Is Nothing) Then
                Me.CanIApproveOperationCompleted = AddressOf Me.OnCanIApproveOperationCompleted
            End If
            Me.InvokeAsync("CanIApprove", New Object() {strAccess, nSTBID, nOwnerID, nUserID}, Me.CanIApproveOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CanIApproveCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnCanIApproveOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanIApproveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanIApproveCompleted(Me, New CanIApproveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' All four arguments are strings, so the compiler checks nothing about their order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/ApproveForm", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ApproveForm(ByVal strAccess As String, ByVal strUserName As String, ByVal strSession As String, ByVal strApprovalInfo As String) As String
            ' The argument array follows the parameter order: access, user name, session, approval
            ' info.
            Dim results() As Object = Me.Invoke("ApproveForm", New Object() {strAccess, strUserName, strSession, strApprovalInfo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ApproveFormAsync(ByVal strAccess As String, ByVal strUserName As String, ByVal strSession As String, ByVal strApprovalInfo As String)
            Me.ApproveFormAsync(strAccess, strUserName, strSession, strApprovalInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts ApproveForm without waiting. The reply string arrives through
        ''' ApproveFormCompleted.
        ''' </summary>
        Public Overloads Sub ApproveFormAsync(ByVal strAccess As String, ByVal strUserName As String, ByVal strSession As String, ByVal strApprovalInfo As String, ByVal userState As Object)
            If (Me.ApproveFormOperationCompleted Is Nothing) Then
                Me.ApproveFormOperationCompleted = AddressOf Me.OnApproveFormOperationCompleted
            End If
            Me.InvokeAsync("ApproveForm", New Object() {strAccess, strUserName, strSession, strApprovalInfo}, Me.ApproveFormOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ApproveFormCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnApproveFormOperationCompleted(ByVal arg As Object)
            If (Not (Me.ApproveFormCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ApproveFormCompleted(Me, New ApproveFormCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes five string arguments, more than any other operation in this class. strDelImage is
        ''' a String, so whatever text the caller passes is sent unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://203.0.113.10/RemoveDocument", RequestNamespace:="http://203.0.113.10/", ResponseNamespace:="http://203.0.113.10/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveDocument(ByVal strAccess As String, ByVal strUser As String, ByVal strIndexID As String, ByVal strDelImage As String, ByVal strSession As String) As String
            ' The five values go out in parameter order, and a swap between any two of them still
            ' compiles.
            Dim results() As Object = Me.Invoke("RemoveDocument", New Object() {strAccess, strUser, strIndexID, strDelImage, strSession})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveDocumentAsync(ByVal strAccess As String, ByVal strUser As String, ByVal strIndexID As String, ByVal strDelImage As String, ByVal strSession As String)
            Me.RemoveDocumentAsync(strAccess, strUser, strIndexID, strDelImage, strSession, Nothing)
        End Sub
        
        ''' <summary>
        ''' The state-taking overload adds userState as a sixth argument, and only the first five
        ''' are sent to the service.
        ''' </summary>
        Public Overloads Sub RemoveDocumentAsync(ByVal strAccess As String, ByVal strUser As String, ByVal strIndexID As String, ByVal strDelImage As String, ByVal strSession As String, ByVal userState As Object)
            If (Me.RemoveDocumentOperationCompleted Is Nothing) Then
                Me.RemoveDocumentOperationCompleted = AddressOf Me.OnRemoveDocumentOperationCompleted
            End If
            Me.InvokeAsync("RemoveDocument", New Object() {strAccess, strUser, strIndexID, strDelImage, strSession}, Me.RemoveDocumentOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RemoveDocumentCompleted only if a handler is attached at completion.
        ''' </summary>
        Private Sub OnRemoveDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveDocumentCompleted(Me, New RemoveDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This cancels the pending call whose state equals userState. Calls made through the short
        ''' overloads are cancelled with Nothing.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The state is forwarded unchanged to the base class. A cancelled call still reaches
            ' its completion handler, with Cancelled set to True.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' This decides whether an address points at a service on this machine, using the host and
        ''' port rule below.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A null address counts as not local and is never parsed.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' When the current Url is Nothing, this returns False, so the Url setter's first
                ' test fails and the assignment leaves the credentials as they are.
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed address. A
            ' bad address therefore makes the constructor or the Url setter throw rather than
            ' return False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only a localhost host on port 1024 or above counts as local, and the host comparison
            ' ignores case. A localhost address on port 8080 gives True. A localhost address on
            ' the default port 80 gives False, and so does any other host on any port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Port 1024 is the lowest that counts, so a localhost address on port 1023 gives
                ' False.
                Return true
            End If
            ' Covers every remaining case, including a localhost address on port 443 and a remote
            ' host on a high port.
            Return false
        End Function
    End Class
    
End Namespace

' Defines a SOAP client for one status query, along with the XML-serialized request, login, input
' and response types it exchanges. A caller builds a getReturnStatusRequest that holds a
' LoginInfoType and a ReturnInputType. The caller then either calls getReturnStatus and blocks for
' a getReturnStatusResponse, or calls getReturnStatusAsync and gets the response through the
' getReturnStatusCompleted event, whose args unwrap the first result. The Url and
' UseDefaultCredentials properties share a flag that records whether credentials were chosen by a
' caller or switched on automatically for a localhost endpoint.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReturnStatus

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="returnstatusPortSoap11", [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class returnstatusService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion callback handed to InvokeAsync. It is created on the first async call and
        ''' reused for every later one.
        ''' </summary>
        Private getReturnStatusOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the endpoint was not
        ''' local at construction. While it is False, the Url setter may switch default credentials
        ''' back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url setter rather than MyBase.Url, so the setter's
            ' credential rule applies here too.
            Me.Url = Global.VelteNo.My.MySettings.Default.VelteNo_in_gov_incometaxindiaefiling_itrvstatusService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The property setter marks credentials as explicit, so the flag is cleared on the
                ' next line. Swapping these two lines would make the automatic choice look
                ' caller-made and stop the Url setter from undoing it.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint counts as explicitly configured, so later Url
                ' changes never alter the credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Undoes only credentials that were turned on automatically. The old URL must be
                ' local, the caller must not have set them, and the new URL must be non-local. For
                ' example, moving from localhost port 8080 to a remote host turns them off, while
                ' moving to localhost port 9000 leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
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
                ' Any caller assignment, including False, pins the value against later Url
                ' changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event getReturnStatusCompleted As getReturnStatusCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getReturnStatus(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")> ByVal getReturnStatusRequest As getReturnStatusRequest) As <System.Xml.Serialization.XmlElementAttribute("getReturnStatusResponse", [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")> getReturnStatusResponse
            ' Invoke serializes the request as the bare body element (literal use, no wrapper
            ' element) and returns the deserialized outputs. Element 0 is the single response
            ' object.
            Dim results() As Object = Me.Invoke("getReturnStatus", New Object() {getReturnStatusRequest})
            Return CType(results(0),getReturnStatusResponse)
        End Function

        Public Overloads Sub getReturnStatusAsync(ByVal getReturnStatusRequest As getReturnStatusRequest)
            ' No user state is attached, so completion handlers see UserState as Nothing.
            Me.getReturnStatusAsync(getReturnStatusRequest, Nothing)
        End Sub

        Public Overloads Sub getReturnStatusAsync(ByVal getReturnStatusRequest As getReturnStatusRequest, ByVal userState As Object)
            ' The delegate is built only once per client instance.
            If (Me.getReturnStatusOperationCompleted Is Nothing) Then
                Me.getReturnStatusOperationCompleted = AddressOf Me.OngetReturnStatusOperationCompleted
            End If
            ' Returns immediately. The callback runs when the call succeeds, fails or is
            ' cancelled, and it receives an InvokeCompletedEventArgs.
            Me.InvokeAsync("getReturnStatus", New Object() {getReturnStatusRequest}, Me.getReturnStatusOperationCompleted, userState)
        End Sub

        Private Sub OngetReturnStatusOperationCompleted(ByVal arg As Object)
            ' getReturnStatusCompletedEvent is the hidden delegate field behind the event. With no
            ' subscribers, the outcome, including any error, is discarded.
            If (Not (Me.getReturnStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args so
                ' handlers can read the response through Result.
                RaiseEvent getReturnStatusCompleted(Me, New getReturnStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' userState must be the same object passed to getReturnStatusAsync for that call to be
            ' cancelled.
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Treats a URL as local only when its host is localhost in any letter case and its port is
        ''' 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A null URL returns False without building a Uri.
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw UriFormatException.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' For example, localhost on port 8080 gives True. Localhost on default port 80 gives
            ' False, and so does any other host on port 8080.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Root request element written as the SOAP body. AnonymousType means it has no named schema
    ''' type of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class getReturnStatusRequest

        Private loginInfoField As LoginInfoType

        Private returnInputField As ReturnInputType

        ''' <summary>
        ''' Unqualified form writes LoginInfo and ReturnInput without the service namespace, unlike
        ''' the enclosing request element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property LoginInfo() As LoginInfoType
            Get
                Return Me.loginInfoField
            End Get
            Set
                Me.loginInfoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ReturnInput() As ReturnInputType
            Get
                Return Me.returnInputField
            End Get
            Set
                Me.returnInputField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries userName and password as plain string elements inside the request body.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class LoginInfoType

        Private userNameField As String

        Private passwordField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property userName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Identifies the return being queried. Element names follow the property names exactly,
    ''' including the spelling of asseessmentyear, so renaming a property changes what is sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class ReturnInputType

        Private panNoField As String

        Private asseessmentyearField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property panNo() As String
            Get
                Return Me.panNoField
            End Get
            Set
                Me.panNoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property asseessmentyear() As String
            Get
                Return Me.asseessmentyearField
            End Get
            Set
                Me.asseessmentyearField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Reply body. result and ackNo are read back as strings and stay Nothing if the reply omits
    ''' them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class getReturnStatusResponse

        Private resultField As String

        Private ackNoField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property result() As String
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ackNo() As String
            Get
                Return Me.ackNoField
            End Get
            Set
                Me.ackNoField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Typed wrapper passed to getReturnStatusCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getReturnStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the raw output array, which is unpacked only when Result is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getReturnStatusResponse
            Get
                ' Throws if the call failed (wrapping Error) or was cancelled, so results(0) is
                ' read only after success.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getReturnStatusResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature that subscribers to getReturnStatusCompleted must match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub getReturnStatusCompletedEventHandler(ByVal sender As Object, ByVal e As getReturnStatusCompletedEventArgs)

End Namespace

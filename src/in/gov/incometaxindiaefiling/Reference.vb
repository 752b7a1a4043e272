' Provides a SOAP client for a second status query in the same service namespace, built from the
' same endpoint setting as the ReturnStatus client. Callers fill a getITRVStatusRequest with PAN
' and AssessmentYear strings, then either call getITRVStatus synchronously or call
' getITRVStatusAsync and handle getITRVStatusCompleted. The reply carries only a result string.
' Endpoint and credential handling follow the same rule as the other client: default credentials
' are switched on for a localhost endpoint and dropped when Url later moves off localhost, unless
' a caller set them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace [in].gov.incometaxindiaefiling

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="itrvstatusPortSoap11", [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class itrvstatusService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Cached on the first async call and reused afterwards.
        ''' </summary>
        Private getITRVStatusOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Distinguishes credentials set by a caller from ones enabled automatically for a local
        ''' endpoint.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            Me.Url = Global.VelteNo.My.MySettings.Default.VelteNo_in_gov_incometaxindiaefiling_itrvstatusService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Must precede the flag reset below, because the property setter marks the value
                ' as explicit.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Fires only when leaving an automatically credentialed localhost endpoint for a
                ' non-local one.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Bypasses the shadowed setter so the flag is not marked explicit.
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
                ' After this, Url changes no longer touch credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event getITRVStatusCompleted As getITRVStatusCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getITRVStatus(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")> ByVal getITRVStatusRequest As getITRVStatusRequest) As <System.Xml.Serialization.XmlElementAttribute("getITRVStatusResponse", [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")> getITRVStatusResponse
            ' The request object itself becomes the body element, and the single response is
            ' element 0 of the returned array.
            Dim results() As Object = Me.Invoke("getITRVStatus", New Object() {getITRVStatusRequest})
            Return CType(results(0),getITRVStatusResponse)
        End Function

        Public Overloads Sub getITRVStatusAsync(ByVal getITRVStatusRequest As getITRVStatusRequest)
            Me.getITRVStatusAsync(getITRVStatusRequest, Nothing)
        End Sub

        Public Overloads Sub getITRVStatusAsync(ByVal getITRVStatusRequest As getITRVStatusRequest, ByVal userState As Object)
            If (Me.getITRVStatusOperationCompleted Is Nothing) Then
                ' Lazily bound once, so repeated async calls share one delegate.
                Me.getITRVStatusOperationCompleted = AddressOf Me.OngetITRVStatusOperationCompleted
            End If
            Me.InvokeAsync("getITRVStatus", New Object() {getITRVStatusRequest}, Me.getITRVStatusOperationCompleted, userState)
        End Sub

        Private Sub OngetITRVStatusOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when nothing is subscribed, which drops any error.
            If (Not (Me.getITRVStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getITRVStatusCompleted(Me, New getITRVStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels only the pending call started with this same userState.
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Local means host localhost (case-insensitive) and port 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for relative or malformed URLs.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Root request element. PAN and AssessmentYear are written unqualified beneath it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class getITRVStatusRequest

        Private pANField As String

        Private assessmentYearField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property PAN() As String
            Get
                Return Me.pANField
            End Get
            Set
                Me.pANField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property AssessmentYear() As String
            Get
                Return Me.assessmentYearField
            End Get
            Set
                Me.assessmentYearField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Reply with a single result string, which is Nothing if the element is absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://incometaxindiaefiling.gov.in/ditws/ITRVStatus/v_1_0")>  _
    Public Class getITRVStatusResponse

        Private resultField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property result() As String
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub getITRVStatusCompletedEventHandler(ByVal sender As Object, ByVal e As getITRVStatusCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getITRVStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Holds outputs until Result is read.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getITRVStatusResponse
            Get
                ' Throws on failure or cancellation before the cast, so a failed call never yields
                ' a partial result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getITRVStatusResponse)
            End Get
        End Property
    End Class
End Namespace

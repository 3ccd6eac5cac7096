' Calls a SOAP web service with four operations and returns their results as cVersion and
' cPromotion objects. Each operation has a blocking method that calls Invoke and casts the first
' result, and a pair of Async methods that call InvokeAsync with a per-instance callback. That
' callback raises the operation's Completed event only when a handler is attached, wrapping the
' results in event args whose Result property throws the call's error first. The shadowed Url and
' UseDefaultCredentials properties share one flag, so that moving from a localhost service to
' another address turns default credentials off unless the caller chose them.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Web.Services

Namespace lorsarex.svcBRALEREL

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Web.Services.WebServiceBindingAttribute(Name:="servicesSoap", [Namespace]:="http://www.softvendor.example/")> _
Public Class services
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    ''' <summary>
    ''' Each operation's callback stays Nothing until its first Async call creates it, and later
    ''' calls reuse that same delegate.
    ''' </summary>
    Private GetPa81PromotionOperationCompleted As System.Threading.SendOrPostCallback

    Private GetPa82PromotionOperationCompleted As System.Threading.SendOrPostCallback

    Private LogStartupOperationCompleted As System.Threading.SendOrPostCallback

    Private GetLatestVersionOperationCompleted As System.Threading.SendOrPostCallback

    ''' <summary>
    ''' False only when the constructor itself turned default credentials on for a localhost
    ''' address; any assignment through UseDefaultCredentials sets it True, and the Url setter reads
    ''' it.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean

    Public Sub New()
        MyBase.New()
        ' The app setting ServicesUrl (App.config), where given, replaces the vendor's address.
        Me.Url = If(System.Configuration.ConfigurationManager.AppSettings("ServicesUrl"), "http://www.softvendor.example/services.asmx")
        If (Me.IsLocalFileSystemWebService(Me.Url) = True) Then
            Me.UseDefaultCredentials = True
            Me.useDefaultCredentialsSetExplicitly = False
        Else
            Me.useDefaultCredentialsSetExplicitly = True
        End If
    End Sub

    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set(ByVal value As String)
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = True) _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = False)) _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = False)) Then
                MyBase.UseDefaultCredentials = False
            End If
            ' The check above reads the old address through MyBase.Url, so it has to run before
            ' this assignment replaces it.
            MyBase.Url = value
        End Set
    End Property

    Public Shadows Property UseDefaultCredentials() As Boolean
        Get
            Return MyBase.UseDefaultCredentials
        End Get
        Set(ByVal value As Boolean)
            MyBase.UseDefaultCredentials = value
            ' Marking the choice as explicit stops the Url setter from ever clearing it.
            Me.useDefaultCredentialsSetExplicitly = True
        End Set
    End Property

    Public Event GetPa81PromotionCompleted As GetPa81PromotionCompletedEventHandler

    Public Event GetPa82PromotionCompleted As GetPa82PromotionCompletedEventHandler

    Public Event LogStartupCompleted As LogStartupCompletedEventHandler

    Public Event GetLatestVersionCompleted As GetLatestVersionCompletedEventHandler

    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.softvendor.example/GetPa81Promotion", RequestNamespace:="http://www.softvendor.example/", ResponseNamespace:="http://www.softvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPa81Promotion() As cPromotion
        ' The operation takes no parameters, so it sends an empty array. Element 0 of the results
        ' is the return value, and the cast passes Nothing through but throws if the element is
        ' some other type.
        Dim results() As Object = Me.Invoke("GetPa81Promotion", New Object(-1) {})
        Return CType(results(0), cPromotion)
    End Function

    Public Overloads Sub GetPa81PromotionAsync()
        Me.GetPa81PromotionAsync(Nothing)
    End Sub

    Public Overloads Sub GetPa81PromotionAsync(ByVal userState As Object)
        ' Creating the delegate only once lets every concurrent call of this operation share one
        ' callback.
        If (Me.GetPa81PromotionOperationCompleted Is Nothing) Then
            Me.GetPa81PromotionOperationCompleted = AddressOf Me.OnGetPa81PromotionOperationCompleted
        End If
        ' userState comes back in the Completed event args and is the key that CancelAsync uses to
        ' find this call.
        Me.InvokeAsync("GetPa81Promotion", New Object(-1) {}, Me.GetPa81PromotionOperationCompleted, userState)
    End Sub

    Private Sub OnGetPa81PromotionOperationCompleted(ByVal arg As Object)
        ' With no handler attached, the callback raises nothing and the outcome, including any
        ' error, is dropped.
        If (Not (Me.GetPa81PromotionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPa81PromotionCompleted(Me, New GetPa81PromotionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.softvendor.example/GetPa82Promotion", RequestNamespace:="http://www.softvendor.example/", ResponseNamespace:="http://www.softvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPa82Promotion(ByVal pVersion As String, ByVal pLicensed As Boolean) As cPromotion
        ' The argument array follows the order of this method's parameters, which Invoke matches
        ' to them by position.
        Dim results() As Object = Me.Invoke("GetPa82Promotion", New Object() {pVersion, pLicensed})
        Return CType(results(0), cPromotion)
    End Function

    Public Overloads Sub GetPa82PromotionAsync(ByVal pVersion As String, ByVal pLicensed As Boolean)
        Me.GetPa82PromotionAsync(pVersion, pLicensed, Nothing)
    End Sub

    Public Overloads Sub GetPa82PromotionAsync(ByVal pVersion As String, ByVal pLicensed As Boolean, ByVal userState As Object)
        If (Me.GetPa82PromotionOperationCompleted Is Nothing) Then
            Me.GetPa82PromotionOperationCompleted = AddressOf Me.OnGetPa82PromotionOperationCompleted
        End If
        Me.InvokeAsync("GetPa82Promotion", New Object() {pVersion, pLicensed}, Me.GetPa82PromotionOperationCompleted, userState)
    End Sub

    Private Sub OnGetPa82PromotionOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPa82PromotionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPa82PromotionCompleted(Me, New GetPa82PromotionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.softvendor.example/LogStartup", RequestNamespace:="http://www.softvendor.example/", ResponseNamespace:="http://www.softvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Sub LogStartup(ByVal pVersion As String, ByVal pLicensed As Boolean)
        ' The operation has no return value, so the results array is not read.
        Me.Invoke("LogStartup", New Object() {pVersion, pLicensed})
    End Sub

    Public Overloads Sub LogStartupAsync(ByVal pVersion As String, ByVal pLicensed As Boolean)
        Me.LogStartupAsync(pVersion, pLicensed, Nothing)
    End Sub

    Public Overloads Sub LogStartupAsync(ByVal pVersion As String, ByVal pLicensed As Boolean, ByVal userState As Object)
        If (Me.LogStartupOperationCompleted Is Nothing) Then
            Me.LogStartupOperationCompleted = AddressOf Me.OnLogStartupOperationCompleted
        End If
        Me.InvokeAsync("LogStartup", New Object() {pVersion, pLicensed}, Me.LogStartupOperationCompleted, userState)
    End Sub

    Private Sub OnLogStartupOperationCompleted(ByVal arg As Object)
        If (Not (Me.LogStartupCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Plain AsyncCompletedEventArgs is used here because there is no result to carry, only
            ' the error, the cancel state and the user state.
            RaiseEvent LogStartupCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.softvendor.example/GetLatestVersion", RequestNamespace:="http://www.softvendor.example/", ResponseNamespace:="http://www.softvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetLatestVersion(ByVal pProductCode As String, ByVal pIncludeBeta As Boolean) As cVersion
        Dim results() As Object = Me.Invoke("GetLatestVersion", New Object() {pProductCode, pIncludeBeta})
        Return CType(results(0), cVersion)
    End Function

    Public Overloads Sub GetLatestVersionAsync(ByVal pProductCode As String, ByVal pIncludeBeta As Boolean)
        Me.GetLatestVersionAsync(pProductCode, pIncludeBeta, Nothing)
    End Sub

    Public Overloads Sub GetLatestVersionAsync(ByVal pProductCode As String, ByVal pIncludeBeta As Boolean, ByVal userState As Object)
        If (Me.GetLatestVersionOperationCompleted Is Nothing) Then
            Me.GetLatestVersionOperationCompleted = AddressOf Me.OnGetLatestVersionOperationCompleted
        End If
        Me.InvokeAsync("GetLatestVersion", New Object() {pProductCode, pIncludeBeta}, Me.GetLatestVersionOperationCompleted, userState)
    End Sub

    Private Sub OnGetLatestVersionOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetLatestVersionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetLatestVersionCompleted(Me, New GetLatestVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Cancels the pending call that was started with the same userState, and the handler then sees
    ''' Cancelled.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub

    Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
        If ((serviceUrl Is Nothing) _
                    OrElse (serviceUrl Is String.Empty)) Then
            Return False
        Else
            ' The Uri constructor throws UriFormatException for a relative or malformed address,
            ' and that exception leaves the constructor or the Url setter that made the call.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024) _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
End Class

''' <summary>
''' The XML serializer fills these properties by element name from the GetLatestVersion response,
''' and any element that is missing keeps its type default (Nothing, 0, False or Date.MinValue).
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.softvendor.example/")> _
Public Class cVersion
    Property Product As String
    Property Fullname As String
    Property Major As Integer
    Property Minor As Integer
    Property Revision As Integer
    Property VersionString As String
    Property DownloadURL As String
    Property Compile As Date
    Property ChangesHTML As String
    Property ChangesText As String
    Property Beta As Boolean
End Class

''' <summary>
''' The XML serializer fills these properties by element name from either promotion operation, and
''' any element that is missing keeps its type default. The colour values stay strings just as they
''' arrive and are not parsed here.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2612.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.softvendor.example/")> _
Public Class cPromotion
    Property SplashMessage As String
    Property SplashMessageColor As String
    Property AppPanelTitle As String
    Property AppPanelMessage As String
    Property AppPanelTitleColor As String

    Property Product As Object
    Property CouponCode As String
    Property CouponPrice As Decimal
    Property StartDate As Date
    Property EndDate As Date
    Property CouponText As String
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class GetPa81PromotionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' Holds the array that InvokeAsync returned; element 0 is the operation's return value, and
    ''' the array is read only through Result.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As cPromotion
        Get
            ' Throws before the results are read: a TargetInvocationException wrapping Error when
            ' the call failed, or an InvalidOperationException when it was cancelled.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), cPromotion)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class GetPa82PromotionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    ''' <summary>
    ''' Friend, so only the completion callback in this namespace builds these args from the
    ''' InvokeCompletedEventArgs it receives.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As cPromotion
        Get
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), cPromotion)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class GetLatestVersionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As cVersion
        Get
            ' As with the promotion args, reading Result on a failed or cancelled call throws
            ' instead of returning a cVersion.
            Me.RaiseExceptionIfNecessary()
            Return CType(Me.results(0), cVersion)
        End Get
    End Property
End Class

''' <summary>
''' Each handler gets the services instance as sender and typed args whose Result holds that
''' operation's return value.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")> _
Public Delegate Sub GetPa81PromotionCompletedEventHandler(ByVal sender As Object, ByVal e As GetPa81PromotionCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")> _
Public Delegate Sub GetPa82PromotionCompletedEventHandler(ByVal sender As Object, ByVal e As GetPa82PromotionCompletedEventArgs)

''' <summary>
''' The LogStartup handler gets only the outcome of the call, because the operation returns no
''' value.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")> _
Public Delegate Sub LogStartupCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0")> _
Public Delegate Sub GetLatestVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestVersionCompletedEventArgs)
End Namespace

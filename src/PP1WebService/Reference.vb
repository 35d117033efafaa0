' Web reference proxy for the PrintPage1 licence and version web service (PP1Service).
' SOAP 1.1 client; its address comes from My.Settings.PrintJust1_PP1WebService_PP1Service.
' Holds the calls the add-in makes: the licence status (asynchronous), RemoveUserLicence and
' CurrentVersion (asynchronous).

Namespace PP1WebService

    <Global.System.Diagnostics.DebuggerStepThrough(),
     Global.System.ComponentModel.DesignerCategory("code"),
     Global.System.Web.Services.WebServiceBindingAttribute(Name:="PP1ServiceSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class PP1Service
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Made on the first PP1LicenceStatusWithVersionNumberAsync call and reused for every later
        ''' one; InvokeAsync calls it back when the reply or error arrives, on the synchronization
        ''' context of the thread that made the call.
        ''' </summary>
        Private PP1LicenceStatusWithVersionNumberOperationCompleted As System.Threading.SendOrPostCallback

        Private CurrentVersionOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Url is set only here, so each proxy keeps the address read at construction even if the
        ''' setting changes later.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.PrintJust1.My.MySettings.Default.PrintJust1_PP1WebService_PP1Service
        End Sub

        ''' <summary>
        ''' Raised for success, failure and cancellation alike; a handler should check e.Error and
        ''' e.Cancelled before reading e.Result, which throws in those cases.
        ''' </summary>
        Public Event PP1LicenceStatusWithVersionNumberCompleted As PP1LicenceStatusWithVersionNumberCompletedEventHandler

        Public Event CurrentVersionCompleted As CurrentVersionCompletedEventHandler

        ''' <summary>
        ''' Literal and Wrapped put the five arguments as child elements of one request element in
        ''' the tempuri namespace, under the parameter names shown, so renaming a parameter changes
        ''' what the service receives.
        ''' </summary>
        <Global.System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/PP1LicenceStatusWithVersionNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function PP1LicenceStatusWithVersionNumber(ByVal EmailAddress As String, ByVal UserName As String, ByVal MachineName As String, ByVal ProductCode As String, ByVal VersionNumber As String) As String
            ' Invoke blocks until the reply comes and throws on a SOAP fault or network error; the
            ' values are matched to the parameters by position, and results(0) is the wrapped
            ' return value.
            Dim results() As Object = Me.Invoke("PP1LicenceStatusWithVersionNumber", New Object() {EmailAddress, UserName, MachineName, ProductCode, VersionNumber})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Same request as the synchronous call, but it returns at once; the answer arrives through
        ''' PP1LicenceStatusWithVersionNumberCompleted.
        ''' </summary>
        Public Sub PP1LicenceStatusWithVersionNumberAsync(ByVal EmailAddress As String, ByVal UserName As String, ByVal MachineName As String, ByVal ProductCode As String, ByVal VersionNumber As String)
            If (Me.PP1LicenceStatusWithVersionNumberOperationCompleted Is Nothing) Then
                Me.PP1LicenceStatusWithVersionNumberOperationCompleted = AddressOf Me.OnPP1LicenceStatusWithVersionNumberOperationCompleted
            End If
            ' userState is Nothing, so when two calls overlap, their completed events carry
            ' nothing that tells them apart.
            Me.InvokeAsync("PP1LicenceStatusWithVersionNumber", New Object() {EmailAddress, UserName, MachineName, ProductCode, VersionNumber}, Me.PP1LicenceStatusWithVersionNumberOperationCompleted, Nothing)
        End Sub

        Private Sub OnPP1LicenceStatusWithVersionNumberOperationCompleted(ByVal arg As Object)
            ' arg is the InvokeCompletedEventArgs that the base class passes to the callback given
            ' to InvokeAsync.
            Dim invokeArgs As Global.System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, Global.System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' With no handler attached, RaiseEvent does nothing and the answer is dropped.
            RaiseEvent PP1LicenceStatusWithVersionNumberCompleted(Me, New PP1LicenceStatusWithVersionNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub

        <Global.System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/RemoveUserLicence", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function RemoveUserLicence(ByVal EmailAddress As String, ByVal ProductCode As String) As String
            ' RemoveUserLicence has no asynchronous form here, so the calling thread waits for the
            ' service.
            Dim results() As Object = Me.Invoke("RemoveUserLicence", New Object() {EmailAddress, ProductCode})
            Return CType(results(0), String)
        End Function

        <Global.System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CurrentVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Global.System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=Global.System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function CurrentVersion(ByVal ProductCode As String) As String
            ' The synchronous form, used where the caller can wait; CurrentVersionAsync sends the
            ' same request without blocking.
            Dim results() As Object = Me.Invoke("CurrentVersion", New Object() {ProductCode})
            Return CType(results(0), String)
        End Function

        Public Sub CurrentVersionAsync(ByVal ProductCode As String)
            If (Me.CurrentVersionOperationCompleted Is Nothing) Then
                Me.CurrentVersionOperationCompleted = AddressOf Me.OnCurrentVersionOperationCompleted
            End If
            ' As in the licence call, no userState is passed, so overlapping requests cannot be
            ' told apart in CurrentVersionCompleted.
            Me.InvokeAsync("CurrentVersion", New Object() {ProductCode}, Me.CurrentVersionOperationCompleted, Nothing)
        End Sub

        Private Sub OnCurrentVersionOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As Global.System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, Global.System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The base class's untyped arguments are wrapped so handlers get a String Result.
            RaiseEvent CurrentVersionCompleted(Me, New CurrentVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub

    End Class

    Public Delegate Sub PP1LicenceStatusWithVersionNumberCompletedEventHandler(ByVal sender As Object, ByVal e As PP1LicenceStatusWithVersionNumberCompletedEventArgs)

    <Global.System.Diagnostics.DebuggerStepThrough(), Global.System.ComponentModel.DesignerCategory("code")>
    Partial Public Class PP1LicenceStatusWithVersionNumberCompletedEventArgs
        Inherits Global.System.ComponentModel.AsyncCompletedEventArgs

        Private ReadOnly results() As Object

        ''' <summary>
        ''' Friend, so only the proxy's completion callbacks build these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As Global.System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>The service's answer; throws the call's error if it failed or was cancelled.</summary>
        Public ReadOnly Property Result() As String
            Get
                ' AsyncCompletedEventArgs throws InvalidOperationException when the call was
                ' cancelled and TargetInvocationException wrapping Error when it failed; this
                ' check must come first because results holds no answer in those cases.
                Me.RaiseExceptionIfNecessary()
                ' Wrapped style returns a single value, so only index 0 is read; it is Nothing
                ' when the service sends no value.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub CurrentVersionCompletedEventHandler(ByVal sender As Object, ByVal e As CurrentVersionCompletedEventArgs)

    <Global.System.Diagnostics.DebuggerStepThrough(), Global.System.ComponentModel.DesignerCategory("code")>
    Partial Public Class CurrentVersionCompletedEventArgs
        Inherits Global.System.ComponentModel.AsyncCompletedEventArgs

        Private ReadOnly results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As Global.System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Kept unread until Result is asked for, so a failed call throws only when its answer
            ' is used.
            Me.results = results
        End Sub

        ''' <summary>The service's answer; throws the call's error if it failed or was cancelled.</summary>
        Public ReadOnly Property Result() As String
            Get
                ' The same check as the licence result: cancellation or failure throws here
                ' instead of returning a value.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace

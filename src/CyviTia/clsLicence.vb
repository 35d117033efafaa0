Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports PrintJust1.ZenlalioSystems
Imports CyviTia.AddinUtils
Imports PrintJust1.PP1WebService

Namespace CyviTia
''' <summary>
''' Keeps the licence state for the current user and product. The state can come from a site list,
''' the encrypted registry value, a licence file or the asynchronous licence web service. Whichever
''' path runs last overwrites the shared fields, and the web service callback can change them after
''' CheckLicence has returned.
''' </summary>
Public Class clsLicence
    ''' <summary>
    ''' Set only in WebServiceCallback, after a reply or a failure has arrived. Callers can poll
    ''' WebServiceCallReturned once the asynchronous request has started.
    ''' </summary>
    Private m_blbWebServiceCallReturned As Boolean
    Private m_blnLicenced As Boolean
    Private m_LicencedDomain As String
    ''' <summary>
    ''' Set when reading args.Result throws, which means the asynchronous call failed. No code in
    ''' this class clears it again.
    ''' </summary>
    Private m_blbProblemCallingWebService As Boolean
    Private m_strLicenceMessage As String
    Private ReadOnly m_strAboutScreenMessage As String
    Private m_blnIsAnnualLicence As Boolean
    Private _blnIsSiteLicence As Boolean
    ''' <summary>
    ''' Makes sure the "registration file found but did not match" dialog appears at most once for
    ''' each instance, even if GetLicenceDetailsFromFile runs again.
    ''' </summary>
    Private blnLicenceFoundButDlgHasBeenShown As Boolean
    ''' <summary>
    ''' Filled as a side effect of EmailAddressContainedInLicence, so that GetLicenceDetailsFromFile
    ''' can quote the address it found when it rejects a file.
    ''' </summary>
    Private emailAddressInLicenceFile As String = String.Empty
    ''' <summary>
    ''' Switched on before the renewal request starts. While it is true, ParseWebLicenceString
    ''' treats an "F" reply as keeping the existing licence, and WebServiceCallback may warn about
    ''' days left.
    ''' </summary>
    Private blnCheckingWhetherExistingLicenceHasBeenRenewed As Boolean
    Private ReadOnly strLicenceFile As String = String.Empty
    Private ReadOnly strLicenceFileInMyDocs As String
    Private ReadOnly strLicenceFileInAppData As String
    Private m_blnWebServiceCallInProgress As Boolean
    Private m_intUserID As Integer
    Private m_intCustomerID As Integer
    ''' <summary>
    ''' Evaluation print limit. PrintingAllowed compares it with My.Settings.EvalsUsed, and the nag
    ''' text quotes it.
    ''' </summary>
    Private intMaxEvaluationPrints As Integer = 10
    Private ReadOnly oApp As Microsoft.Office.Interop.Outlook.Application
    ''' <summary>
    ''' Web service proxy, created again for every call. It is kept in a field so that
    ''' CancelWebServiceCall can abort the pending asynchronous request.
    ''' </summary>
    Private PP1 As PrintJust1.PP1WebService.PP1Service
    ''' <summary>
    ''' Holds field 4 of the last parsed licence string. It becomes LicenceMessage when the licence
    ''' is granted and is searched for the licensee's email address. It keeps its value when a later
    ''' string lacks that field.
    ''' </summary>
    Private WebServiceMessage As String
    Private dtStart As Date = Date.MinValue
    ''' <summary>
    ''' Date.MinValue means no expiry is known. It is set by a matching site licence or by field 2
    ''' of a parsed licence string.
    ''' </summary>
    Private ExpiryDate As DateTime = Date.MinValue
    ''' <summary>
    ''' Records which path granted the licence. ParseWebLicenceString sets WebService for any string
    ''' it accepts, including registry and file strings. CheckSiteLicences sets Domain, and
    ''' GetLicenceDetailsFromFile sets File afterwards.
    ''' </summary>
    Public LicenceFrom As LicenceOrigin

    Public Enum LicenceOrigin
        Domain
        File
        WebService
    End Enum

    ''' <summary>
    ''' Builds the two candidate licence file paths, one in the app-data folder and one in My
    ''' Documents. Both use the upper-cased product code with ".lic", so product code "p4t" gives
    ''' "P4T.lic". If anything in the Try throws, the Catch sets only the app-data path and leaves
    ''' the My Documents path as Nothing.
    ''' </summary>
    Public Sub New()
        Try
            strLicenceFileInAppData = Info.AppDataFolderPath & "\" & Info.ProductCode.ToUpper & ".lic"
            strLicenceFileInMyDocs = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & Info.ProductCode.ToUpper & ".lic"
            If Info.ProductCode.ToLower = "p4t" Then
                intMaxEvaluationPrints = 10
            End If
        Catch ex As Exception
            strLicenceFileInAppData = Info.AppDataFolderPath & "\" & Info.ProductCode.ToUpper & ".lic"
        End Try
    End Sub

    Public Property Licenced() As Boolean
        Get
            Return m_blnLicenced
        End Get
        Set(Value As Boolean)
            m_blnLicenced = Value
        End Set
    End Property

    ''' <summary>
    ''' A licensed user can always print. Otherwise printing is allowed only while the used
    ''' evaluation count is below the limit. With a limit of 10, EvalsUsed 9 allows printing and
    ''' EvalsUsed 10 blocks it.
    ''' </summary>
    Public ReadOnly Property PrintingAllowed() As Boolean
        Get
            If m_blnLicenced Then
                Return True
            ElseIf My.Settings.EvalsUsed >= intMaxEvaluationPrints Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    Public ReadOnly Property WebServiceCallReturned() As Boolean
        Get
            Return m_blbWebServiceCallReturned
        End Get
    End Property

    Public ReadOnly Property WebServiceCallInProgress() As Boolean
        Get
            Return m_blnWebServiceCallInProgress
        End Get
    End Property

    Public ReadOnly Property ProblemCallingWebService() As Boolean
        Get
            Return m_blbProblemCallingWebService
        End Get
    End Property

    Public ReadOnly Property IsAnnualLicence() As Boolean
        Get
            Return m_blnIsAnnualLicence
        End Get
    End Property

    Public ReadOnly Property IsSiteLicenced() As Boolean
        Get
            Return _blnIsSiteLicence
        End Get
    End Property

    Public ReadOnly Property CustomerID() As Integer
        Get
            Return m_intCustomerID
        End Get
    End Property

    Public ReadOnly Property UserID() As Integer
        Get
            Return m_intUserID
        End Get
    End Property

    Public Property LicencedDomain() As String
        Get
            Return m_LicencedDomain
        End Get

        Set(Value As String)
            m_LicencedDomain = Value
        End Set
    End Property

    Public ReadOnly Property LicenceMessage() As String
        Get
            Return m_strLicenceMessage
        End Get
    End Property

    ''' <summary>
    ''' Entry point for the licence check. It checks local records first. If licensed, it may start
    ''' a renewal check; if not, it records the evaluation on the web once and may show a nag. Web
    ''' requests are asynchronous, so the status logged at the end reflects only the local sources.
    ''' The callback may change it later.
    ''' </summary>
    Friend Sub CheckLicence()
        Log.BlankLine()
        Log.List("*** Checking licence ***")
        Log.NewMethod("clsLicence.CheckLicence")
        Dim strBaseErrorMsg As String = String.Empty
        Try
            Log.Record("Using email address: " & Info.UsersSMTPAddress)

            CheckforLocalRecordOfLicence()

            If m_blnLicenced Then
                IfDueToExpireWithinMonthThenCheckIfLicenceHasBeenRenewed()
            Else
                RecordEvaluationOnWebIfNotDoneAlready()
                Call ShowLicenceNagAboutEvaluationLimits()
            End If

            Log.Record("Licence status: " & m_strLicenceMessage)
        Catch ex As Exception
            ErrorHandler.Handle(ex, strBaseErrorMsg)
        Finally
            Log.EndMethod()
            Log.BlankLine()
        End Try
    End Sub
    ''' <summary>
    ''' Tries the site list, then the registry, then the licence file, and stops at the first that
    ''' sets m_blnLicenced. So a site licence skips the registry and the file, and a valid registry
    ''' record skips the file.
    ''' </summary>
    Private Sub CheckforLocalRecordOfLicence()
        If m_blnLicenced = False Then
            Me.CheckSiteLicences()
        End If
        If m_blnLicenced = False Then
            Me.ReadEncryptedLicenceFromRegistry()
        End If
        If m_blnLicenced = False Then
            Me.GetLicenceDetailsFromFile()
        End If
    End Sub

    Private Sub RecordEvaluationOnWebIfNotDoneAlready()
        ' WebServiceCallback writes this registry flag whether the request succeeded or failed.
        ' Once any callback has run, evaluation users are not reported again.
        If Not RegManager.BooleanFromRegValue(RegManager.RegKeyVersionDetailsHaveBeenRecordedOnWeb) Then
            Log.Record("Start call to WebServerForLicenceStatus")
            Call Me.StartCallToWebServiceForLicenceStatus()
        End If
    End Sub

    ''' <summary>
    ''' Compares the user's email domain, lower-cased, with a fixed list of two domains. Every other
    ''' domain gives False.
    ''' </summary>
    Private Function DomainRequiresSilentCallToLicenceService() As Boolean
        Select Case True
            Case (Info.UsersEmailDomain.ToLower = "customer-one.example")
                Return True
            Case (Info.UsersEmailDomain.ToLower = "customer-two.example")
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Compares the user's email domain exactly, case-sensitively, with hard-coded site licences,
    ''' each tied to one product code. A matching entry always sets a message, but only an expiry
    ''' date after today grants the licence. A granted licence is marked annual and records the
    ''' domain.
    ''' </summary>
    Private Sub CheckSiteLicences()
        Log.NewMethod("CheckSiteLicences")
        'Now comes variable licence messages
        m_blnLicenced = False
        ' An empty email domain skips the site list entirely, leaving m_blnLicenced False.
        If Not String.IsNullOrEmpty(Info.UsersEmailDomain) Then
            Log.Record("Email domain: " & Info.UsersEmailDomain)
            Select Case Info.UsersEmailDomain
                Case "licensing-vendor.example"
                    If Info.ProductCode.ToLower = "pj1" Then
                        ExpiryDate = New Date(2017, 7, 31)
                        m_strLicenceMessage = LicenceMessageForSiteLicence(expiryDate:=ExpiryDate)
                    End If

                Case "customer-one.example"
                    If Info.ProductCode.ToLower = "p4t" Then
                        ExpiryDate = New Date(2016, 11, 18)
                        m_strLicenceMessage = LicenceMessageForSiteLicence(expiryDate:=ExpiryDate)
                    End If

            End Select
        End If

        ' With a future expiry the licence is granted. With an expired entry, the "expired on"
        ' message is kept but the user stays unlicensed.
        If Not String.IsNullOrEmpty(m_strLicenceMessage) Then
            Log.Record("Site licence: " & m_strLicenceMessage)
            If ExpiryDate > Date.Today Then

                m_blnLicenced = True
                m_blnIsAnnualLicence = True
                m_LicencedDomain = Info.UsersEmailDomain()
                LicenceFrom = LicenceOrigin.Domain

            End If
        End If
        Log.EndMethod()

    End Sub
    ''' <summary>
    ''' Returns the text as Object, though both branches build a String. An expiry after today gives
    ''' "licenced until"; today or earlier gives "expired on". Both use the current culture's long
    ''' date format.
    ''' </summary>
    Public Function LicenceMessageForSiteLicence(ByVal expiryDate As Date) As Object
        If expiryDate > Date.Today Then
            Return "All users from " & Info.UsersEmailDomain() & " are licenced until " & expiryDate.ToLongDateString()
        Else
            Return "The site licence for " & Info.UsersEmailDomain() & " expired on " & expiryDate.ToLongDateString()
        End If
    End Function

    ''' <summary>
    ''' Starts the asynchronous status request and returns at once; the reply arrives in
    ''' WebServiceCallback. An empty or invalid SMTP address exits before anything starts, so the
    ''' in-progress flag stays false and no callback runs.
    ''' </summary>
    Public Sub StartCallToWebServiceForLicenceStatus()
        Log.NewMethod("StartCallToWebServiceforLicenceStatus")
        Dim strBaseErrorMsg As String = String.Empty
        Try
            If String.IsNullOrEmpty(Info.UsersSMTPAddress) Then Exit Sub
            If Not OLUtils.IsValidEmailAddress(Info.UsersSMTPAddress) Then
                ' do nothing, silently
                Exit Sub
            Else
                PP1 = New PrintJust1.PP1WebService.PP1Service
                ' Uses the system default proxy with the logged-on user's credentials, so requests
                ' can pass an authenticating proxy.
                PP1.Proxy = System.Net.WebRequest.DefaultWebProxy
                ' strBaseErrorMsg is updated before each stage, so ErrorHandler.Handle can report
                ' which stage failed.
                strBaseErrorMsg = "Setting proxy details"
                PP1.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                ' Each call creates a new proxy and attaches one handler to it, so each request
                ' raises its callback once.
                AddHandler PP1.PP1LicenceStatusWithVersionNumberCompleted, New PP1WebService.PP1LicenceStatusWithVersionNumberCompletedEventHandler(AddressOf WebServiceCallback)
                strBaseErrorMsg = "Logging"
                Log.Record("About to call PP1 web service.")
                Log.Record("Email address: " & Info.UsersSMTPAddress())
                Log.Record("Product code: " & Info.ProductCode.ToLower)
                strBaseErrorMsg = "Calling"
                ' Set just before the request so pollers see it as in progress. WebServiceCallback
                ' clears it when the request completes.
                m_blnWebServiceCallInProgress = True
                ' Sends the SMTP address, two empty strings, the lower-cased product code and the
                ' product version as text.
                PP1.PP1LicenceStatusWithVersionNumberAsync(Info.UsersSMTPAddress, "", "", Info.ProductCode.ToLower, Info.ProductVersion.ToString)
            End If
        Catch ex As Exception
            ' Exception text decides the response. A temporary-class generation failure is logged,
            ' written to file and shown in a dialog. A configuration initialisation failure is
            ' cast to ConfigurationException and passed to the restart handler. Anything else goes
            ' to the general handler with the stage text.
            If ex.Message.StartsWith("Unable to generate a temporary class") Then
                Log.Error(ex, "Failure contacting licence server")
                Log.WriteToFile()

                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("PrintForTrial is unable to contact its licence server.")
                sb.AppendLine()
                sb.Append("Please use the Feedback tab on the PrintFprTrial form to let Brightway Labs know.")
                sb.AppendLine("They will be able to send your registrion details by email.")
                MessageBox.Show(sb.ToString, "PrintForTrial")
            ElseIf ex.Message = "Configuration system failed to initialize" Then
                ErrorHandler.HandlingConfigErrorRequiresRestart(CType(ex, System.Configuration.ConfigurationException))
            Else
                ErrorHandler.Handle(ex, strBaseErrorMsg)
            End If
        End Try
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Decrypts a licence supplied by the caller and parses it into the state fields. The licence
    ''' is re-encrypted and stored in the registry only if it is granted, so a rejected licence
    ''' leaves the registry unchanged.
    ''' </summary>
    Public Sub ProcessEncryptedLicence(encryptedLicence As String)
        Dim webLicenceString As String = GetDecryptedLicence(encryptedLicence)
        ParseWebLicenceString(LicenceString:=webLicenceString)

        If m_blnLicenced Then EncryptLicenceAndStoreInRegistry(Licence:=webLicenceString)

    End Sub
    ''' <summary>
    ''' Only a Yes answer continues. Local file copies and the registry key are removed, and the
    ''' user is told, before the web service is asked to release the registration. Local deletion
    ''' therefore stands even if the web call then fails.
    ''' </summary>
    Public Sub DeleteLicenceRecords()
        Dim DlgResult As DialogResult

        DlgResult = MessageBox.Show("Are you sure you want to delete the registration record " & Info.ProductName & "?" & vbCrLf & vbCrLf & "Typically might do this " &
            "if there was a problem with your current registration record and you wanted to re-register, " &
            "or you were no longer using " & Info.ProductName & " and wanted to make registration available for someone else from your company." & vbCrLf & vbCrLf &
            "Click Yes to delete it", "Delete registration record?", MessageBoxButtons.YesNo)

        If DlgResult = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        DeleteLicenceFile()
        DeleteRegistryEntries()
        MessageBox.Show("The stored details of your registration have been deleted from this machine.", Info.ProductName)
        DeleteLicenceOnWeb()
    End Sub

    ''' <summary>
    ''' Unlike the status check, this call is synchronous and blocks until the reply arrives. The
    ''' reply text is always shown and logged. Only a reply that starts with "Licence registration
    ''' for" and contains "expired" clears the licensed flag here. With no SMTP address it exits
    ''' without contacting the service.
    ''' </summary>
    Friend Sub DeleteLicenceOnWeb()
        Try
            Log.NewMethod("DeleteLicenceOnWeb")
            If String.IsNullOrEmpty(Info.UsersSMTPAddress) Then Exit Sub
            PP1 = New PP1Service
            PP1.Proxy = System.Net.WebRequest.DefaultWebProxy
            PP1.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            Dim strRemovedResult As String = PP1.RemoveUserLicence(Info.UsersSMTPAddress, Info.ProductCode)
            If strRemovedResult.StartsWith("Licence registration for") _
                    And strRemovedResult.Contains("expired") Then
                m_blnLicenced = False
            End If
            MessageBox.Show(text:=strRemovedResult, caption:=Info.ProductName & " registration service")
            Log.Record(strRemovedResult)
        Catch ex As Exception
            ErrorHandler.Handle(ex)
        End Try
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Removes the whole product subkey under HKCU\Software\&lt;company&gt;, which holds the
    ''' "Permission" value written by StoreEncryptedLicenceInRegistry. CreateSubKey opens the
    ''' company key, or creates it if it is missing. The method then resets the state to evaluation
    ''' mode.
    ''' </summary>
    Public Sub DeleteRegistryEntries()
        Log.NewMethod("DeleteRegistryEntries")
        Using regSoftware As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            Using regRegistrySoftwareccd As Microsoft.Win32.RegistryKey = regSoftware.CreateSubKey(Info.CompanyName)
                regRegistrySoftwareccd.DeleteSubKeyTree(Info.ProductCode.ToLower)
                regRegistrySoftwareccd.Close()
            End Using
            regSoftware.Close()
        End Using
        m_blnLicenced = False
        m_strLicenceMessage = "Not registered: running in evaluation mode"
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Builds an informational message with the current EvalsUsed count and the company web
    ''' address. The only button is OK.
    ''' </summary>
    Public Sub NoMoreEvaluationMessage()
        Const NO_MORE_EVALUATION_CAPTION As String = " registration needed"
        Dim strText As String = String.Concat(
            "You have used ", Info.ProductName, " ", My.Settings.EvalsUsed.ToString, " times." & vbCrLf,
            vbCrLf & "To use it any more you or your company must pay to register." & vbCrLf,
            vbCrLf & "You can pay for your registration at ", Info.CompanyWebAddress)
        Dim strCaption As String = Info.ProductName & NO_MORE_EVALUATION_CAPTION
        Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
        Dim icon As MessageBoxIcon = MessageBoxIcon.Information

        MessageBox.Show(strText, strCaption, buttons, icon)
    End Sub

    ''' <summary>
    ''' Runs when the asynchronous request completes. It clears the in-progress flag and reads the
    ''' result, sending any failure to WebServiceErrorHandler. It marks the evaluation as recorded,
    ''' then parses the reply and stores it in the registry if a licence is granted.
    ''' </summary>
    Public Sub WebServiceCallback(ByVal sender As Object, args As PP1WebService.PP1LicenceStatusWithVersionNumberCompletedEventArgs)

        Dim strResult As String = String.Empty

        Log.Record("@@@@@   clsLicence.WebServiceCallBack   @@@@@")

        m_blnWebServiceCallInProgress = False

        Try
            ' Reading Result rethrows any error from the asynchronous operation, wrapped in a
            ' TargetInvocationException. That is why WebServiceErrorHandler mostly inspects
            ' InnerException.
            strResult = args.Result
        Catch ex As Exception
            m_blbProblemCallingWebService = True
            WebServiceErrorHandler(ex, strResult)
        End Try
        ' Written even after a failure, so RecordEvaluationOnWebIfNotDoneAlready will not try
        ' again.
        RegManager.Write(RegManager.RegKeyVersionDetailsHaveBeenRecordedOnWeb, "true")

        m_blbWebServiceCallReturned = True
        ' A failed call leaves strResult empty. The licence state then stays as the local sources
        ' left it, apart from any message set by the error handler.
        If Not String.IsNullOrEmpty(strResult) Then
            Log.Record("@ " & strResult)
            ParseWebLicenceString(strResult)
            If m_blnLicenced Then
                EncryptLicenceAndStoreInRegistry(strResult)
            End If
        End If

        Dim iDaysToExpiry As Integer
        ' Runs only during a renewal check that still leaves the user licensed. Days left come
        ' from day-of-year. In the same year it is the difference: expiry day 200 and today 180
        ' gives 20. For a later year it is expiry day plus the rest of a 365-day year: expiry day
        ' 10 and today 350 gives 10 + 15 = 25. Under 30 days shows a warning.
        If blnCheckingWhetherExistingLicenceHasBeenRenewed Then
            If m_blnLicenced Then
                Try
                    If ExpiryDate.Year = Date.Today.Year Then
                        iDaysToExpiry = ExpiryDate.DayOfYear - DateAndTime.Today.DayOfYear
                    ElseIf ExpiryDate.Year > Date.Today.Year Then
                        iDaysToExpiry = ExpiryDate.DayOfYear + (365 - Date.Today.DayOfYear)
                    End If
                    If iDaysToExpiry < 30 Then
                        Dim msg As String = String.Format("Your registration for " & Info.ProductName & " expires in {0} days time", iDaysToExpiry)
                        MessageBox.Show(text:=msg, caption:=Info.ProductName, buttons:=MessageBoxButtons.OK)
                        Log.Record("@ " & msg)
                    End If
                Catch ex As Exception
                    ErrorHandler.Handle(ex, "@ After checking for registration renewal")
                End Try
            End If
        End If

        Log.Record("@@@@@   end clsLicence.WebServiceCallBack   @@@@@")
    End Sub


    ''' <summary>
    ''' Picks a user-facing message from the exception text. For licensed users it only logs, so
    ''' their licence message stays. Most tests use the inner exception, which holds the original
    ''' error wrapped by Result. The 503 and empty-response tests also check the outer message.
    ''' </summary>
    Private Sub WebServiceErrorHandler(ex As Exception, result As String)
        ' A Static local in an instance method keeps its count per instance across calls, so
        ' retries are limited over the object's lifetime.
        Static WebServiceAttempt As Integer
        Const str503HTTPErrorMessage As String = "The request failed with HTTP status 503: Service Unavailable."
        Const str200HTTPErrorMessage As String = "The request failed with an empty response."
        If m_blnLicenced Then
            'just log the error - do nothing to m_strLincenceMessage
            Log.Error(ex, "", result)
        ElseIf ex.InnerException.Message = "The remote name could not be resolved: 'www.licensing-vendor.example'" Then
            m_strLicenceMessage = Info.ProductName & " cold not contact its web service to check your registration." & vbNewLine & vbNewLine &
            "The most likely reason is that you are not connected to the internet."
        ElseIf ex.InnerException.Message = "Unable to connect to the remote server" Then
            Log.Error(ex)
            'This error occcurs when not connected to the internet
            m_strLicenceMessage = "There was a problem connecting to the licence service."
        ElseIf ex.InnerException.Message.Contains(str503HTTPErrorMessage) Or ex.Message.Contains(str503HTTPErrorMessage) Then
            Log.Error(ex)
            m_strLicenceMessage = "The licence service was unavailable"
        ElseIf ex.Message = str200HTTPErrorMessage Or ex.InnerException.Message = str200HTTPErrorMessage Then
            Log.Error(ex)
            m_strLicenceMessage = "The licence service sent an empty response"
        ElseIf ex.InnerException.Message.Contains("SoapException") Then
            ' A SOAP fault starts a new request while the count is 0 to 3, up to four retries.
            ' Each retry's callback can come back here. Counts 0 to 2 set progress messages; count
            ' 3 retries with the previous message. From 4 on, nothing is retried.
            If WebServiceAttempt < 4 Then
                Select Case WebServiceAttempt
                    Case Is = 0
                        m_strLicenceMessage = "The was a problem contacting the web service.  Trying again ..."
                    Case Is = 1
                        m_strLicenceMessage = "The was a problem contacting the web service.  Trying 2nd of 3 re-tries ..."
                    Case Is = 2
                        m_strLicenceMessage = "Third and final try"
                End Select
                Log.Record("Retrying web service")
                Call StartCallToWebServiceForLicenceStatus()
                WebServiceAttempt = WebServiceAttempt + 1
            End If
        ElseIf ex.InnerException.Message.Contains("Proxy Authentication Required") Then
            m_strLicenceMessage = "Not registered: running in evaluation mode" & vbNewLine & "Your company seems to be running a proxy server and this has prevented " & Info.ProductName & " contacting the registration service." & vbNewLine & "Please ask your network manger to configure the proxy server to allow access to www.licensing-vendor.example."
        ElseIf ex.InnerException.Message.Contains("The request was aborted") Then
            m_strLicenceMessage = "Not registered: running in evaluation mode" & vbNewLine & "The was a problem contacting the registration service for " & Info.ProductName & "."
        Else
            ErrorHandler.Handle(ex, "", "Result: " & result)
            m_strLicenceMessage = "Not registered: running in evaluation mode" & vbNewLine & "Error contacting registration service" & vbNewLine & ex.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Aborts the in-flight request on the last proxy created. It does nothing if no request has
    ''' ever started.
    ''' </summary>
    Public Sub CancelWebServiceCall()
        If PP1 IsNot Nothing Then PP1.Abort()
    End Sub

    ''' <summary>
    ''' Compares Info.UserDomain, lower-cased, with three fixed names. It uses the user's domain,
    ''' not the email domain used elsewhere.
    ''' </summary>
    Friend Function UpdateMessagesProhibited() As Boolean
        Select Case True
            Case (Info.UserDomain.ToLower = "customer-three.example")
                'do not update this version for a while
                Return True
            Case (Info.UserDomain.ToLower = "customer-four.example")
                'do not update this version for a while
                Return True
            Case (Info.UserDomain.ToLower = "customer-five.example")
                'do not update this version for a while
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Shows the evaluation nag only at exactly 5, 10 or 15 recorded evaluations. Each requires
    ''' that count's registry flag to read "false". Writing "true" afterwards makes each nag appear
    ''' once. A missing or empty flag suppresses that nag.
    ''' </summary>
    Private Sub ShowLicenceNagAboutEvaluationLimits()
        Const NO_MORE_EVALUATION_CAPTION As String = " in evaluation mode"
        Dim MSG_EVALUATION_MODE_SELECTED_PRINTER_PARENT_OR_SETTING_NOT_LICENSED As String = "" &
            "You have printed " & My.Settings.EvalsUsed.ToString & " emails with " & Info.ProductName & "." & vbCrLf &
            vbCrLf & "While evaluating you can print up to " & intMaxEvaluationPrints.ToString & "." & vbCrLf &
            vbCrLf & "To print more you will need to register. " & vbCrLf &
            vbCrLf & "To see current prices and order visit " & Info.CompanyWebAddress & vbCrLf &
            vbCrLf & "To check registration click the key icon on the " & Info.ProductName & "  toolbar.  " & vbCrLf &
            vbCrLf & "When we have received both the registration request and your " & vbCrLf &
            "payment we will send you your registration details." & vbCrLf
        Dim iEvals As String = My.Settings.EvalsUsed.ToString

        Select Case iEvals

            Case 5
                Dim strNag5HasBeenShown As String = RegManager.read(RegManager.RegKeyNag5HasBeenShown)
                If Not String.IsNullOrEmpty(strNag5HasBeenShown) Then
                    If strNag5HasBeenShown.ToLower = "false" Then
                        MessageBox.Show(MSG_EVALUATION_MODE_SELECTED_PRINTER_PARENT_OR_SETTING_NOT_LICENSED, Info.ProductName & NO_MORE_EVALUATION_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RegManager.Write(RegManager.RegKeyNag5HasBeenShown, "true")
                        Exit Select
                    End If
                End If

            Case 10
                Dim strNag10HasBeenShown As String = RegManager.read(RegManager.RegKeyNag10HasBeenShown)
                If Not String.IsNullOrEmpty(strNag10HasBeenShown) Then
                    If strNag10HasBeenShown.ToLower = "false" Then
                        MessageBox.Show(MSG_EVALUATION_MODE_SELECTED_PRINTER_PARENT_OR_SETTING_NOT_LICENSED, Info.ProductName & NO_MORE_EVALUATION_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RegManager.Write(RegManager.RegKeyNag10HasBeenShown, "true")
                    End If
                End If

            Case 15
                Dim strNag15HasBeenShown As String = RegManager.read(RegManager.RegKeyNag15HasBeenShown)
                If Not String.IsNullOrEmpty(strNag15HasBeenShown) Then
                    If strNag15HasBeenShown.ToLower = "false" Then
                        MessageBox.Show(MSG_EVALUATION_MODE_SELECTED_PRINTER_PARENT_OR_SETTING_NOT_LICENSED, Info.ProductName & NO_MORE_EVALUATION_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RegManager.Write(RegManager.RegKeyNag15HasBeenShown, "true")
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Starts a renewal check once today is past the renewal date. That date is 30 days before
    ''' expiry, or 60 when the expiry falls in September. Comparing with Nothing is the same as
    ''' comparing with Date.MinValue, the field's initial value, so no known expiry exits here.
    ''' </summary>
    Private Sub IfDueToExpireWithinMonthThenCheckIfLicenceHasBeenRenewed()
        If ExpiryDate = Nothing Then Exit Sub ' Should be set to DateTime in ParseWebLicenceString
        Dim dtrenew As Date
        If ExpiryDate.Month = 9 Then
            dtrenew = ExpiryDate.AddDays(-60)
        Else
            dtrenew = ExpiryDate.AddDays(-30)
        End If

        If DateAndTime.Today > dtrenew Then
            ' Set before the request, so the callback and the parser treat the reply as a renewal
            ' check.
            blnCheckingWhetherExistingLicenceHasBeenRenewed = True
            Call Me.StartCallToWebServiceForLicenceStatus()
        End If
    End Sub

    ''' <summary>
    ''' Reads the first line of a licence file, decrypts it and acts only if the text starts with
    ''' "T:" or "F:". An accepted licence is shown to the user, copied to the registry so the next
    ''' check finds it there first, and marked as coming from the file. A rejected licence deletes
    ''' both file copies.
    ''' </summary>
    Private Sub GetLicenceDetailsFromFile()
        Dim strDecryptedLicence As String = String.Empty
        Dim strMsg As String = String.Empty
        Dim strEncryptedLicence As String = String.Empty

        Log.NewMethod("GetLicenceDetailsFromFile")
        Try
            strEncryptedLicence = Me.GetEncryptedLicenceFromFile
            If Not String.IsNullOrEmpty(strEncryptedLicence) Then
                strDecryptedLicence = GetDecryptedLicence(strEncryptedLicence)

                If Not String.IsNullOrEmpty(strDecryptedLicence) Then
                    Log.Record("Licence from file: " & strDecryptedLicence)

                    ' maybe it was not decrypted simply because of a newer version referred to the web service
                    If strDecryptedLicence.StartsWith("T:") Or strDecryptedLicence.StartsWith("F:") Then

                        ParseWebLicenceString(strDecryptedLicence)
                        Log.Record("Licence from file: " & m_strLicenceMessage)

                        If m_blnLicenced Then

                            MessageBox.Show(text:=m_strLicenceMessage, caption:=Info.ProductName & "registration")
                            EncryptLicenceAndStoreInRegistry(strDecryptedLicence)
                            ' Set after ParseWebLicenceString has set WebService, so File takes
                            ' precedence.
                            LicenceFrom = LicenceOrigin.File
                        Else
                            strMsg = "A registration file was found but the email address it contain (" &
                                emailAddressInLicenceFile & ") did not match the details for this machine and user."
                            DeleteLicenceFile()
                            If Not blnLicenceFoundButDlgHasBeenShown Then
                                MessageBox.Show(strMsg, "Invalid registration details for " & Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnLicenceFoundButDlgHasBeenShown = True
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Log.Error(ex)
        Finally
            Log.EndMethod()
        End Try
    End Sub

    ''' <summary>
    ''' The app-data copy is used when both copies exist, and only its first line is read. It
    ''' returns empty when neither file exists. If reading throws, the error is logged and the
    ''' function returns Nothing; callers test with IsNullOrEmpty, which covers both cases.
    ''' </summary>
    Private Function GetEncryptedLicenceFromFile() As String
        Dim strEncryptedLicence As String = String.Empty
        Try
            If File.exists(strLicenceFileInAppData) Then
                Dim objStreamReader As StreamReader = File.OpenText(strLicenceFileInAppData)
                strEncryptedLicence = objStreamReader.ReadLine()
                objStreamReader.Close()
            ElseIf File.exists(strLicenceFileInMyDocs) Then
                Dim objStreamReader As StreamReader = File.OpenText(strLicenceFileInMyDocs)
                strEncryptedLicence = objStreamReader.ReadLine()
                objStreamReader.Close()
            Else
                Log.Record("Licence file not file found")
            End If
            Return strEncryptedLicence
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Function

    ''' <summary>
    ''' Each copy is deleted and reported separately, so a failure on one does not stop deletion of
    ''' the other.
    ''' </summary>
    Private Sub DeleteLicenceFile()
        If File.Exists(strLicenceFileInAppData) Then
            Try
                Log.Record("Deleting " & strLicenceFileInAppData)
                System.IO.File.Delete(strLicenceFileInAppData)
            Catch ex As Exception
                ErrorHandler.Handle(ex, "Trying to delete", strLicenceFileInAppData)
            End Try

        End If
        If File.Exists(strLicenceFileInMyDocs) Then
            Try
                Log.Record("Deleting " & strLicenceFileInMyDocs)
                System.IO.File.Delete(strLicenceFileInMyDocs)
            Catch ex As Exception
                ErrorHandler.Handle(ex, "Trying to delete", strLicenceFileInMyDocs)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Parses a colon-separated licence string. Field 0 is the status T or F, 1 the start date, 2
    ''' the expiry, 4 the message holding the email, 5 the customer ID, 6 the user ID, and 7 or 8
    ''' the user name. A status other than T or F leaves m_blnLicenced as it was.
    ''' </summary>
    Private Sub ParseWebLicenceString(LicenceString As String)
        Const LICENCED As Boolean = True
        Dim strUser As String = String.Empty

        Dim LicenceElements As String() = LicenceString.Split(":")

        Select Case LicenceElements(0)

            Case "T"
                m_blnLicenced = True
            Case "F"
                ' During a renewal check, an "F" reply keeps the existing licence. It returns
                ' before any field is updated, so expiry, IDs and message keep their earlier
                ' values.
                If blnCheckingWhetherExistingLicenceHasBeenRenewed Then
                    m_blnLicenced = True
                    'the status on the web, not the local record
                    Exit Sub
                Else
                    m_blnLicenced = False

                End If

        End Select

        Try
            ' UBound above 0 means at least two fields exist. A date that fails to parse is
            ' reported, and parsing continues with the later fields.
            If UBound(LicenceElements) > 0 Then
                If Not String.IsNullOrEmpty(LicenceElements(1)) Then
                    dtStart = Date.Parse(LicenceElements(1))
                End If
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, "start date")
        End Try

        Try
            If UBound(LicenceElements) > 1 Then
                If Not String.IsNullOrEmpty(LicenceElements(2)) Then
                    ' Any expiry date marks the licence annual. An expiry before today overrides a
                    ' "T" status; an expiry of today itself still counts as licensed.
                    ExpiryDate = Date.Parse(LicenceElements(2))
                    m_blnIsAnnualLicence = True
                    If (ExpiryDate < Date.Today) Then
                        m_blnLicenced = False
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorHandler.Handle(ex, "expiry date")
        End Try

        If UBound(LicenceElements) > 3 Then
            If Not String.IsNullOrEmpty(LicenceElements(4)) Then
                Me.WebServiceMessage = LicenceElements(4)
            End If
        End If

        ' CInt throws on non-numeric text, and that exception leaves this method uncaught.
        If UBound(LicenceElements) > 4 Then
            If Not String.IsNullOrEmpty(LicenceElements(5)) Then
                m_intCustomerID = CInt(LicenceElements(5))
            End If
        End If

        If UBound(LicenceElements) > 5 Then
            If Not String.IsNullOrEmpty(LicenceElements(6)) Then
                m_intUserID = CInt(LicenceElements(6))
            End If
        End If

        ' With 8 fields, field 7 counts only if it has the "UserName=" prefix. With 9 fields,
        ' field 8 is used with or without the prefix. The +9 skips the nine characters of
        ' "UserName=", so "UserName=jsmith" gives "jsmith". Other lengths skip the user check.
        Select Case LicenceElements.Length
            Case 8
                If LicenceElements(7).StartsWith("UserName=") Then
                    strUser = LicenceElements(7).Substring(LicenceElements(7).IndexOf("UserName=") + 9)
                End If
            Case 9
                If LicenceElements(8).StartsWith("UserName=") Then
                    strUser = LicenceElements(8).Substring(LicenceElements(8).IndexOf("UserName=") + 9)
                Else
                    strUser = LicenceElements(8)
                End If
        End Select

        If Not String.IsNullOrEmpty(strUser) Then
            If m_blnLicenced Then
                ' The name is compared case-sensitively with Environment.UserName.
                If Environment.UserName <> strUser Then
                    m_blnLicenced = False
                    m_strLicenceMessage = String.Format("The stored registration details are not for the registered user of this machine ({0})", Environment.UserName)
                End If
            End If
        End If

        ' Runs whether or not the licence was granted so far. The licence is rejected unless field
        ' 4 yields an address exactly equal to Info.UsersSMTPAddress.
        If Not EmailInLicenceMatchesUser(WebServiceMessage) Then
            m_blnLicenced = False
            m_strLicenceMessage = "Email address in licence does not match user's address: " & Info.UsersSMTPAddress
            Log.Record(m_strLicenceMessage)
        End If

        ' Sets the final status text: a granted licence shows the message field, anything else
        ' gets the standard evaluation text.
        Select Case m_blnLicenced
            Case LICENCED
                LicenceFrom = LicenceOrigin.WebService
                m_strLicenceMessage = Me.WebServiceMessage
            Case Else
                m_strLicenceMessage = "This installation of " & Info.ProductName & " is not registered and is running in evaluation mode"
        End Select

    End Sub

    ''' <summary>
    ''' Returns True only for a non-empty extracted address that exactly and case-sensitively equals
    ''' the user's SMTP address.
    ''' </summary>
    Private Function EmailInLicenceMatchesUser(licenceElement As String)
        Dim strEmailInLicence As String = String.Empty

        strEmailInLicence = EmailAddressContainedInLicence(licenceElement)

        If Not String.IsNullOrEmpty(strEmailInLicence) Then
            If strEmailInLicence = Info.UsersSMTPAddress Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Takes the text between the first "(" and the first ")", so "Registered (x) until" gives "x".
    ''' Failing that, it takes the text before " of ", so "x of y" gives "x". If neither marker is
    ''' present, or the extraction throws, the previous value of emailAddressInLicenceFile is
    ''' returned.
    ''' </summary>
    Private Function EmailAddressContainedInLicence(licenceElement As String)
        If String.IsNullOrEmpty(licenceElement) Then
            Return String.Empty
        Else
            Try
                If licenceElement.Contains("(") Then
                    Dim intLeftBracket As Integer = licenceElement.IndexOf("(") + 1
                    Dim intRightBracket As Integer = licenceElement.IndexOf(")")
                    emailAddressInLicenceFile = licenceElement.Substring(intLeftBracket, intRightBracket - intLeftBracket)
                ElseIf licenceElement.Contains(" of ") Then
                    emailAddressInLicenceFile = licenceElement.Substring(0, licenceElement.IndexOf(" of "))
                End If
            Catch ex As Exception
                ErrorHandler.Handle(ex, "licenceElement: " & licenceElement)
            End Try
            Return emailAddressInLicenceFile
        End If
    End Function

    ''' <summary>
    ''' Binds the stored record to the current Windows user by appending the user name. Seven fields
    ''' get "::UserName=name", making nine with an empty field 7. Eight fields get ":UserName=name",
    ''' making nine. Nine fields is the shape ParseWebLicenceString reads from field 8. Other
    ''' lengths are stored unchanged.
    ''' </summary>
    Private Sub EncryptLicenceAndStoreInRegistry(Licence As String)
        Dim LicenceEncryptor As Encryption.clsEncrption
        Dim Ky As Encryption.Data
        Dim Encrypted As Encryption.Data

        Select Case Licence.Split(":").Length
            Case 7
                Licence &= "::UserName=" & Environment.UserName
            Case 8
                Licence &= ":UserName=" & Environment.UserName
        End Select

        ' Must use the same provider and key text as GetDecryptedLicence, or stored records stop
        ' decrypting.
        LicenceEncryptor = New Encryption.clsEncrption(Encryption.clsEncrption.Provider.Rijndael, True)
        Ky = New Encryption.Data("LICENCE_KEY_PLACEHOLDER")
        Encrypted = LicenceEncryptor.Encrypt(New Encryption.Data(Licence), Ky)
        StoreEncryptedLicenceInRegistry(Encrypted)
    End Sub

    ''' <summary>
    ''' Writes the Base64 text as the value "Permission" under
    ''' HKCU\Software\&lt;company&gt;\&lt;lower-cased product code&gt;, creating the keys if they
    ''' are missing. ReadEncryptedLicenceFromRegistry asks RegManager for the same value name.
    ''' </summary>
    Public Sub StoreEncryptedLicenceInRegistry(ByVal Encrypted As PrintJust1.CyviTia.Encryption.Data)

        Dim regSoftware As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
        Dim regCCd As Microsoft.Win32.RegistryKey = regSoftware.CreateSubKey(Info.CompanyName)
        Dim regProductId As Microsoft.Win32.RegistryKey = regCCd.CreateSubKey(Info.ProductCode.ToLower)

        regProductId.SetValue("Permission", Encrypted.ToBase64)
        regProductId.Close()
        regCCd.Close()
        regSoftware.Close()
    End Sub

    ''' <summary>
    ''' An empty or missing registry value leaves the state untouched. Otherwise the decrypted text
    ''' goes through the same parser as web replies.
    ''' </summary>
    Private Sub ReadEncryptedLicenceFromRegistry()
        Dim regSoftware As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
        Dim strLicence As String = String.Empty
        Dim strDecrypted As String = String.Empty

        Log.NewMethod("ReadEncryptedLicenceFromRegistry")

        strLicence = RegManager.Read("Permission")

        If String.IsNullOrEmpty(strLicence) Then
            Log.Record("No licence found in Registry")
        Else
            strDecrypted = GetDecryptedLicence(strLicence)
            Log.Record("Decrypted licence: " & strDecrypted)
        End If

        If Not String.IsNullOrEmpty(strDecrypted) Then ParseWebLicenceString(strDecrypted)
        Log.EndMethod()
    End Sub

    ''' <summary>
    ''' Wraps the Base64 text in a Data object, decrypts it with the Rijndael provider and the fixed
    ''' key text, and returns the plain text. GetLicenceDetailsFromFile catches and logs a
    ''' decryption failure. From the registry path the failure reaches CheckLicence's handler.
    ''' </summary>
    Private Function GetDecryptedLicence(strEncryptedLicence As String) As String
        Dim ClsEncryption As Encryption.clsEncrption
        Dim KY As Encryption.Data
        Dim EncryptedData As Encryption.Data
        Dim DecryptedData As Encryption.Data

        ClsEncryption = New Encryption.clsEncrption(Encryption.clsEncrption.Provider.Rijndael, True)

        KY = New Encryption.Data("LICENCE_KEY_PLACEHOLDER")

        EncryptedData = New Encryption.Data
        EncryptedData.Base64 = strEncryptedLicence
        DecryptedData = ClsEncryption.Decrypt(EncryptedData, KY)

        Return DecryptedData.ToString
    End Function
End Class
End Namespace

' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (AddinUtils.Init and Info):
' product, user and Outlook information for the add-in that initialised it.
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace CyviTia.AddinUtils

    ''' <summary>Prepares the library for one add-in: keeps its Outlook and its assembly information.</summary>
    Public NotInheritable Class AddinUtils

        Private Sub New()
        End Sub

        Friend Shared OutlookApp As Outlook._Application
        Friend Shared AssemblyInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo

        ''' <summary>Keeps the host's Outlook and the add-in's assembly information, and starts the log file.</summary>
        Public Shared Sub Init(ByVal outlookApplication As Outlook._Application,
                               ByVal addinAssemblyInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
            OutlookApp = outlookApplication
            AssemblyInfo = addinAssemblyInfo
            Info.ClearUserDetails()
            Log.StartFile()
        End Sub

    End Class

    ''' <summary>Product, user and environment information.</summary>
    Public NotInheritable Class Info

        Private Sub New()
        End Sub

        Private Shared m_UsersSMTPAddress As String
        Private Shared m_OutlookUserName As String

        Friend Shared Sub ClearUserDetails()
            m_UsersSMTPAddress = Nothing
            m_OutlookUserName = Nothing
        End Sub

        Public Shared ReadOnly Property ProductName As String
            Get
                If AddinUtils.AssemblyInfo Is Nothing Then Return String.Empty
                Return AddinUtils.AssemblyInfo.ProductName
            End Get
        End Property

        ''' <summary>The short code the maker gives each product (licence file name, registry key, web service calls).</summary>
        Public Shared ReadOnly Property ProductCode As String
            Get
                If AddinUtils.AssemblyInfo Is Nothing Then Return String.Empty
                Select Case AddinUtils.AssemblyInfo.AssemblyName
                    Case "PrintJust1"
                        Return "pj1"
                    Case Else
                        Return AddinUtils.AssemblyInfo.AssemblyName.ToLower
                End Select
            End Get
        End Property

        Public Shared ReadOnly Property ProductVersion As Version
            Get
                If AddinUtils.AssemblyInfo Is Nothing Then Return New Version(0, 0)
                Return AddinUtils.AssemblyInfo.Version
            End Get
        End Property

        Public Shared ReadOnly Property CompanyName As String
            Get
                If AddinUtils.AssemblyInfo Is Nothing Then Return String.Empty
                Return AddinUtils.AssemblyInfo.CompanyName
            End Get
        End Property

        Public Shared ReadOnly Property CompanyWebAddress As String
            Get
                Return "https://www.printaddin.example"
            End Get
        End Property

        Public Shared ReadOnly Property SupportEmailAddress As String
            Get
                Return "support@printaddin.example"
            End Get
        End Property

        ''' <summary>A line saying what the product does (the add-in's assembly description).</summary>
        Public Shared Function StrapLine() As String
            If AddinUtils.AssemblyInfo Is Nothing Then Return String.Empty
            Return AddinUtils.AssemblyInfo.Description
        End Function

        ''' <summary>The product's own data folder: ApplicationData\Company\Product (created when missing).</summary>
        Public Shared ReadOnly Property AppDataFolderPath As String
            Get
                Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), CompanyName, ProductName)
                IO.Directory.CreateDirectory(folder)
                Return folder
            End Get
        End Property

        Public Shared ReadOnly Property OutlookApplication As Outlook._Application
            Get
                Return AddinUtils.OutlookApp
            End Get
        End Property

        ''' <summary>The major version from Outlook's version string ("16.0.0.0" gives 16); 0 without Outlook.</summary>
        Public Shared ReadOnly Property OutlookMajorVersion As Integer
            Get
                If AddinUtils.OutlookApp Is Nothing Then Return 0
                Dim major As Integer
                Integer.TryParse(AddinUtils.OutlookApp.Version.Split("."c)(0), major)
                Return major
            End Get
        End Property

        Public Shared ReadOnly Property OutlookVersionName As String
            Get
                Select Case OutlookMajorVersion
                    Case 11
                        Return "Outlook 2003"
                    Case 12
                        Return "Outlook 2007"
                    Case 14
                        Return "Outlook 2010"
                    Case 15
                        Return "Outlook 2013"
                    Case Is >= 16
                        Return "Outlook 2016 or later"
                    Case Else
                        Return "Outlook version " & OutlookMajorVersion.ToString
                End Select
            End Get
        End Property

        ''' <summary>The name of the user logged on to Outlook's profile.</summary>
        Public Shared ReadOnly Property OutlookUserName As String
            Get
                If m_OutlookUserName Is Nothing AndAlso AddinUtils.OutlookApp IsNot Nothing Then
                    m_OutlookUserName = AddinUtils.OutlookApp.Session.CurrentUser.Name
                End If
                If m_OutlookUserName Is Nothing Then Return String.Empty
                Return m_OutlookUserName
            End Get
        End Property

        ''' <summary>The user's email address in Outlook's profile; empty when it is not an SMTP address.</summary>
        Public Shared ReadOnly Property UsersSMTPAddress As String
            Get
                If m_UsersSMTPAddress Is Nothing AndAlso AddinUtils.OutlookApp IsNot Nothing Then
                    Dim address As String = AddinUtils.OutlookApp.Session.CurrentUser.Address
                    If address IsNot Nothing AndAlso address.Contains("@") Then
                        m_UsersSMTPAddress = address.Trim
                    Else
                        m_UsersSMTPAddress = String.Empty
                    End If
                End If
                If m_UsersSMTPAddress Is Nothing Then Return String.Empty
                Return m_UsersSMTPAddress
            End Get
        End Property

        ''' <summary>The part of the user's address after the @, in lower case.</summary>
        Public Shared ReadOnly Property UsersEmailDomain As String
            Get
                Dim address As String = UsersSMTPAddress
                Dim at As Integer = address.LastIndexOf("@"c)
                If at < 0 Then Return String.Empty
                Return address.Substring(at + 1).ToLower
            End Get
        End Property

        ''' <summary>The network domain the user is logged on to.</summary>
        Public Shared ReadOnly Property UserDomain As String
            Get
                Return Environment.UserDomainName
            End Get
        End Property

        ''' <summary>Product, Outlook, system and user, for the About box and support emails.</summary>
        Public Shared ReadOnly Property EnvironmentSummary As String
            Get
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("*** Environment ***")
                sb.AppendLine("Product: " & ProductName & " " & ProductVersion.ToString)
                If AddinUtils.OutlookApp IsNot Nothing Then
                    sb.AppendLine("Outlook: " & OutlookVersionName & " (" & AddinUtils.OutlookApp.Version & ")")
                End If
                sb.AppendLine("Operating system: " & Environment.OSVersion.ToString & If(Environment.Is64BitOperatingSystem, " 64-bit", " 32-bit"))
                sb.AppendLine(".NET runtime: " & Environment.Version.ToString)
                sb.AppendLine("User: " & OutlookUserName & " <" & UsersSMTPAddress & ">")
                Return sb.ToString
            End Get
        End Property

    End Class

End Namespace

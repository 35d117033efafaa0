' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (RegManager): the product's
' values in the registry under HKCU\Software\<CompanyName>\<product code>, with
' Microsoft.Win32.Registry (Mono keeps the registry in files under ~/.mono/registry).

Namespace CyviTia.AddinUtils

    Public NotInheritable Class RegManager

        Private Sub New()
        End Sub

        ' Names of the values the library's callers keep; each reads as its starting value until written.
        Public Const RegKeyEvalsUsed As String = "EvalsUsed"
        Public Const RegKeyNag5HasBeenShown As String = "Nag5HasBeenShown"
        Public Const RegKeyNag10HasBeenShown As String = "Nag10HasBeenShown"
        Public Const RegKeyNag15HasBeenShown As String = "Nag15HasBeenShown"
        Public Const RegKeyVersionDetailsHaveBeenRecordedOnWeb As String = "VersionDetailsHaveBeenRecordedOnWeb"

        ' A company (network manager) may set this to "false" to stop the check for a new version.
        Private Const CheckForNewVersionValueName As String = "CheckForNewVersion"

        Private Shared Function StartingValue(ByVal valueName As String) As String
            Select Case valueName
                Case RegKeyEvalsUsed
                    Return "0"
                Case RegKeyNag5HasBeenShown, RegKeyNag10HasBeenShown, RegKeyNag15HasBeenShown, RegKeyVersionDetailsHaveBeenRecordedOnWeb
                    Return "false"
                Case Else
                    Return String.Empty
            End Select
        End Function

        Private Shared ReadOnly Property ProductKeyPath As String
            Get
                Return "Software\" & Info.CompanyName & "\" & Info.ProductCode.ToLower
            End Get
        End Property

        ''' <summary>The value's text; its starting value (empty for most) when it has not been written.</summary>
        Public Shared Function Read(ByVal valueName As String) As String
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ProductKeyPath)
                If key IsNot Nothing Then
                    Dim value As Object = key.GetValue(valueName)
                    If value IsNot Nothing Then Return value.ToString
                End If
            End Using
            Return StartingValue(valueName)
        End Function

        Public Shared Sub Write(ByVal valueName As String, ByVal value As String)
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(ProductKeyPath)
                key.SetValue(valueName, value)
            End Using
        End Sub

        ''' <summary>True when the value reads "true" (any case).</summary>
        Public Shared Function BooleanFromRegValue(ByVal valueName As String) As Boolean
            Return Read(valueName).Trim.ToLower = "true"
        End Function

        ''' <summary>The value as a whole number; 0 when it is not one.</summary>
        Public Shared Function IntFromRegValue(ByVal valueName As String) As Integer
            Dim number As Integer
            Integer.TryParse(Read(valueName).Trim, number)
            Return number
        End Function

        ''' <summary>True unless the company has set CheckForNewVersion to "false".</summary>
        Public Shared Function CheckingForNewVersionIsEnabled() As Boolean
            Return Read(CheckForNewVersionValueName).Trim.ToLower <> "false"
        End Function

    End Class

End Namespace

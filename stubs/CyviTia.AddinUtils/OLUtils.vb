' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (OLUtils): helpers over the
' Outlook object model of the Outlook that AddinUtils.Init was given.
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace CyviTia.AddinUtils

    Public NotInheritable Class OLUtils

        Private Sub New()
        End Sub

        ''' <summary>The name of the folder shown in Outlook's main window; empty when there is none.</summary>
        Public Shared Function CurrentFolderName() As String
            Dim explorer As Outlook.Explorer = Info.OutlookApplication.ActiveExplorer
            If explorer Is Nothing OrElse explorer.CurrentFolder Is Nothing Then Return String.Empty
            Return explorer.CurrentFolder.Name
        End Function

        ''' <summary>The kind of item the folder shown in Outlook's main window holds.</summary>
        Public Shared Function GetCurrentFolderItemType() As Outlook.OlItemType
            Dim explorer As Outlook.Explorer = Info.OutlookApplication.ActiveExplorer
            If explorer Is Nothing OrElse explorer.CurrentFolder Is Nothing Then Return Outlook.OlItemType.olMailItem
            Return explorer.CurrentFolder.DefaultItemType
        End Function

        ''' <summary>
        ''' The mail the user is working on: the one open in the active mail window, otherwise the first mail
        ''' selected in the main window; Nothing when there is none.
        ''' </summary>
        Public Shared Function GetCurrentMailItem() As Outlook.MailItem
            Dim window As Object = Info.OutlookApplication.ActiveWindow()
            If TypeOf window Is Outlook.Inspector Then
                Return TryCast(CType(window, Outlook.Inspector).CurrentItem, Outlook.MailItem)
            End If
            Dim explorer As Outlook.Explorer = Info.OutlookApplication.ActiveExplorer
            If explorer Is Nothing Then Return Nothing
            Dim selection As Outlook.Selection = explorer.Selection
            For i As Integer = 1 To selection.Count
                Dim mail = TryCast(selection.Item(i), Outlook.MailItem)
                If mail IsNot Nothing Then Return mail
            Next
            Return Nothing
        End Function

        ''' <summary>True when the text has the form name@domain.tld.</summary>
        Public Shared Function IsValidEmailAddress(ByVal address As String) As Boolean
            If String.IsNullOrEmpty(address) Then Return False
            Return System.Text.RegularExpressions.Regex.IsMatch(address.Trim, "^[^@\s]+@[^@\s]+\.[^@\s.]+$")
        End Function

    End Class

End Namespace

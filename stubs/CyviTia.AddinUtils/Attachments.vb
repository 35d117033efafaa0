' Stand-in for the maker's shared add-in library CyviTia.AddinUtils (File, Mail, Utils,
' SelectedCorrespondence): attachments saved into the product's temp folder
' (AppDataFolderPath/Temp) and that folder's clearing.
' CyviTia.AddinUtils.File is a namespace (the callers import it for SaveAttachment): as a type it
' would make "File" ambiguous with System.IO.File in the files that import both namespaces.
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace CyviTia.AddinUtils.File

    Public Module FileFunctions

        ''' <summary>The product's folder for temporary files (created when missing).</summary>
        Friend ReadOnly Property TempFolderPath As String
            Get
                Dim folder As String = IO.Path.Combine(Info.AppDataFolderPath, "Temp")
                IO.Directory.CreateDirectory(folder)
                Return folder
            End Get
        End Property

        ''' <summary>Saves the attachment under its own file name in the temp folder and returns the file's path.</summary>
        Public Function SaveAttachment(ByVal attachment As Outlook.Attachment) As String
            Dim filePath As String = IO.Path.Combine(TempFolderPath, attachment.FileName)
            If IO.File.Exists(filePath) Then
                Try
                    IO.File.Delete(filePath)
                Catch ex As IO.IOException
                    ' Still in use (printing): save beside it in a folder of its own.
                    Dim folder As String = IO.Path.Combine(TempFolderPath, Date.Now.Ticks.ToString)
                    IO.Directory.CreateDirectory(folder)
                    filePath = IO.Path.Combine(folder, attachment.FileName)
                End Try
            End If
            attachment.SaveAsFile(filePath)
            Log.Record("Saved attachment " & filePath)
            Return filePath
        End Function

    End Module

End Namespace

Namespace CyviTia.AddinUtils

    Public NotInheritable Class Mail

        Private Sub New()
        End Sub

        ' MAPI properties of an attachment: PR_ATTACH_FLAGS (4 = ATT_MHTML_REF, rendered in the body) and
        ' PR_ATTACH_CONTENT_ID (the id an HTML body uses, "cid:...", to show it inline).
        Private Const PR_ATTACH_FLAGS As String = "http://schemas.microsoft.com/mapi/proptag/0x37140003"
        Private Const PR_ATTACH_CONTENT_ID As String = "http://schemas.microsoft.com/mapi/proptag/0x3712001F"
        Private Const ATT_MHTML_REF As Integer = 4

        ''' <summary>True when the attachment is part of the message's body (a picture shown inside it), not a file attached to it.</summary>
        Public Shared Function AttachmentIsEmbedded(ByVal attachment As Outlook.Attachment) As Boolean
            Dim flags As Object = AttachmentProperty(attachment, PR_ATTACH_FLAGS)
            If flags IsNot Nothing AndAlso (CInt(flags) And ATT_MHTML_REF) <> 0 Then Return True
            Dim contentId As Object = AttachmentProperty(attachment, PR_ATTACH_CONTENT_ID)
            Return contentId IsNot Nothing AndAlso Not String.IsNullOrEmpty(contentId.ToString)
        End Function

        ' The property's value; Nothing when the attachment does not have it (Outlook then throws).
        Private Shared Function AttachmentProperty(ByVal attachment As Outlook.Attachment, ByVal schemaName As String) As Object
            Try
                Return attachment.PropertyAccessor.GetProperty(schemaName)
            Catch ex As System.Runtime.InteropServices.COMException
                Return Nothing
            End Try
        End Function

    End Class

    Public NotInheritable Class Utils

        Private Sub New()
        End Sub

        ''' <summary>Deletes the files and folders in the product's temp folder that were last written before today.</summary>
        Public Shared Sub DeleteTempFoldersAndFilesOlderThanToday()
            Dim folder As New IO.DirectoryInfo(File.TempFolderPath)
            For Each entry As IO.FileSystemInfo In folder.GetFileSystemInfos()
                If entry.LastWriteTime < Date.Today Then DeleteQuietly(entry)
            Next
        End Sub

        ''' <summary>Deletes a file or a folder with its contents; one still in use is left and logged.</summary>
        Friend Shared Sub DeleteQuietly(ByVal entry As IO.FileSystemInfo)
            Try
                If TypeOf entry Is IO.DirectoryInfo Then
                    CType(entry, IO.DirectoryInfo).Delete(True)
                Else
                    entry.Delete()
                End If
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Log.Record("Could not delete " & entry.FullName & ": " & ex.Message)
            End Try
        End Sub

    End Class

    Public NotInheritable Class SelectedCorrespondence

        Private Sub New()
        End Sub

        ''' <summary>Deletes everything in the product's temp folder (attachments saved for printing).</summary>
        Public Shared Sub ClearTempFolder()
            Dim folder As New IO.DirectoryInfo(File.TempFolderPath)
            For Each entry As IO.FileSystemInfo In folder.GetFileSystemInfos()
                Utils.DeleteQuietly(entry)
            Next
        End Sub

    End Class

End Namespace

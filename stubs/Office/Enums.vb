' Stand-in for Outlook's object model (Microsoft.Office.Interop.Outlook): the enumerations and
' values the add-in and the other stand-ins name, with Outlook's numbers.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlDefaultFolders
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderDrafts = 16
    End Enum

    Public Enum OlBodyFormat
        olFormatPlain = 1
        olFormatHTML = 2
    End Enum

    Public Enum OlAttachmentType
        olByValue = 1
        olEmbeddeditem = 5
    End Enum

    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    Public Enum OlFlagStatus
        olNoFlag = 0
        olFlagComplete = 1
        olFlagMarked = 2
    End Enum

End Namespace

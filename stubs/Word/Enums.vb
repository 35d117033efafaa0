' Stand-in for Microsoft Word's object model (Microsoft.Office.Interop.Word): the Wd* enumerations
' that the add-in names, with Word's values.
Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' These enums keep only a few of Word's members, at Word's values.
    ''' </summary>
    Public Enum WdStatistic
        wdStatisticPages = 2
        wdStatisticCharacters = 3
    End Enum

    Public Enum WdGoToItem
        wdGoToPage = 1
    End Enum

    Public Enum WdPrintOutRange
        wdPrintRangeOfPages = 4
    End Enum

    Public Enum WdBorderType
        wdBorderBottom = -3
    End Enum

    Public Enum WdLineStyle
        wdLineStyleSingle = 1
    End Enum

    Public Enum WdLineWidth
        wdLineWidth450pt = 36
    End Enum

    Public Enum WdLineSpacing
        wdLineSpaceSingle = 0
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphCenter = 1
    End Enum

    Public Enum WdFieldType
        wdFieldPage = 33
    End Enum

End Namespace

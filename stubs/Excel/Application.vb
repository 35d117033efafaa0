' Stand-in for Microsoft Excel's object model (Microsoft.Office.Interop.Excel): the Application
' that CreateObject("Excel.Application") makes (found by its ProgId), its Workbooks,
' LanguageSettings giving the user-interface language as a culture id, and Quit.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly _workbooks As New Workbooks
        Private ReadOnly _languageSettings As New LanguageSettings

        Public Property Visible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property LanguageSettings As LanguageSettings
            Get
                Return _languageSettings
            End Get
        End Property

        ''' <summary>Ends this Excel. The stand-in runs in no process of its own, and its workbooks hold only their text, so nothing is left to end.</summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class LanguageSettings
        ''' <summary>The culture id (LCID) of the language asked for; Excel's interface speaks the user's UI culture.</summary>
        Default Public ReadOnly Property LanguageID(Id As Integer) As Integer
            Get
                Return System.Globalization.CultureInfo.CurrentUICulture.LCID
            End Get
        End Property
    End Class

    Public Class Workbooks
        ''' <summary>Opens a workbook file: its sheets' cells read as text.</summary>
        Public Function Open(Filename As String) As Workbook
            If Not System.IO.File.Exists(Filename) Then Throw New COMException("Sorry, we couldn't find " & Filename & ".")
            Return New Workbook(Filename)
        End Function
    End Class

End Namespace

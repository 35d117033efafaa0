' Stand-in for Office core's object model (Microsoft.Office.Core): the command bar types and the
' MsoAppLanguageID value the add-in names. Outlook 2016 has no Outlook-2003 menus or toolbars, so
' the command bars exist but hold no controls: FindControls finds nothing, as in Outlook 2010+.
Namespace Microsoft.Office.Core

    Public Enum MsoAppLanguageID
        msoLanguageIDUI = 2
    End Enum

    Public Class CommandBars

        Friend Sub New()
        End Sub

        ''' <summary>No Outlook-2003 controls exist, so nothing is found: Nothing, as Office returns.</summary>
        Public Function FindControls(Optional Type As Object = Nothing, Optional Id As Object = Nothing,
                                     Optional Tag As Object = Nothing, Optional Visible As Object = Nothing) As CommandBarControls
            Return Nothing
        End Function

    End Class

    Public Class CommandBar

        Friend Sub New(name As String)
            Me.Name = name
            Controls = New CommandBarControls()
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Controls As CommandBarControls

    End Class

    Public Class CommandBarControls
        Implements IEnumerable

        Private ReadOnly list As New List(Of CommandBarControl)

        Friend Sub New()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function

    End Class

    Public Class CommandBarControl

        Friend Sub New(parent As CommandBar, id As Integer)
            Me.Parent = parent
            Me.Id = id
        End Sub

        Public ReadOnly Property Parent As CommandBar
        Public ReadOnly Property Id As Integer

    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Friend Sub New(parent As CommandBar, id As Integer)
            MyBase.New(parent, id)
        End Sub

        Public Event Click(Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

    End Class

End Namespace

Imports System.Reflection

''' <summary>
''' Answers the modal dialogs and message boxes that the add-in opens, so that no test waits
''' for a person. While it lives, a timer looks at the open forms; the first rule whose text
''' fits a dialog's form type, title or message acts on it (clicks a button, fills fields). Every dialog
''' seen is recorded, message boxes with their text.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private Class Rule
        Public Match As String
        Public Act As Action(Of Form)
        Public Times As Integer
    End Class

    Private ReadOnly rules As New List(Of Rule)
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 150}

    ''' <summary>Every dialog seen, in order ("form type | title | message").</summary>
    Public ReadOnly Seen As New List(Of String)

    ''' <summary>Button clicked where no rule fits: a message box's OK, else the form is closed.</summary>
    Public Property DefaultButton As String = "OK"

    Public Sub New()
        tmr.Start()
    End Sub

    ''' <summary>A dialog whose title or message holds <paramref name="match"/> gets <paramref name="act"/>.</summary>
    Public Function [On](match As String, act As Action(Of Form), Optional times As Integer = Integer.MaxValue) As Dialogs
        rules.Add(New Rule With {.Match = match, .Act = act, .Times = times})
        Return Me
    End Function

    ''' <summary>A dialog whose title or message holds <paramref name="match"/> has its button <paramref name="button"/> clicked.</summary>
    Public Function Click(match As String, button As String, Optional times As Integer = Integer.MaxValue) As Dialogs
        Return [On](match, Sub(f) ClickButton(f, button), times)
    End Function

    Public Function SeenText(part As String) As Boolean
        Return Seen.Any(Function(s) s.IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0)
    End Function

    Public Shared Function MessageOf(f As Form) As String
        Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld Is Nothing Then Return String.Empty
        Return CStr(fld.GetValue(f))
    End Function

    Public Shared Function Find(Of T As Control)(root As Control, name As String) As T
        For Each c As Control In root.Controls
            If c.Name = name AndAlso TypeOf c Is T Then Return CType(c, T)
            Dim inner = Find(Of T)(c, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Public Shared Sub ClickButton(f As Form, text As String)
        Dim b = FindButton(f, text)
        If b Is Nothing Then Throw New InvalidOperationException("No button '" & text & "' on " & f.Text)
        b.PerformClick()
    End Sub

    Private Shared Function FindButton(root As Control, text As String) As Button
        For Each c As Control In root.Controls
            If TypeOf c Is Button AndAlso (c.Name = text OrElse c.Text.Replace("&", "") = text) Then Return CType(c, Button)
            Dim inner = FindButton(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If handled.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
            handled.Add(f)
            Dim said = f.GetType().Name & " | " & f.Text & " | " & MessageOf(f)
            Seen.Add(said)
            Dim rule = rules.FirstOrDefault(Function(r) r.Times > 0 AndAlso said.IndexOf(r.Match, StringComparison.OrdinalIgnoreCase) >= 0)
            If rule IsNot Nothing Then
                rule.Times -= 1
                rule.Act(f)
            ElseIf FindButton(f, DefaultButton) IsNot Nothing Then
                ClickButton(f, DefaultButton)
            Else
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class

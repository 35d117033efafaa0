' Stand-in for Syncfusion's tab control (Syncfusion.Windows.Forms.Tools): TabControlAdv is a
' WinForms TabControl and TabPageAdv a TabPage, with the properties the Options dialog's designer
' sets. Tabs on the left or right are drawn with level text in a strip 150 pixels wide (the room
' the designer leaves for them), one tab under the other, so every tab's name can be read;
' colours, close buttons, images, themes, touch sizes and text rotation are kept but not drawn.
Imports System.ComponentModel

Namespace Syncfusion.Windows.Forms.Tools

    Public Class TabControlAdv
        Inherits TabControl
        Implements ISupportInitialize

        Public Property ActiveTabForeColor As Color
        Public Property InActiveTabForeColor As Color
        Public Property BeforeTouchSize As Size
        Public Property CloseButtonForeColor As Color
        Public Property CloseButtonHoverForeColor As Color
        Public Property CloseButtonPressedForeColor As Color
        Public Property RotateTextWhenVertical As Boolean
        Public Property SeparatorColor As Color
        Public Property ShowSeparator As Boolean
        Public Property ThemesEnabled As Boolean

        Public Shadows Property Alignment As TabAlignment
            Get
                Return MyBase.Alignment
            End Get
            Set(value As TabAlignment)
                MyBase.Alignment = value
                If value = TabAlignment.Left OrElse value = TabAlignment.Right Then
                    SizeMode = TabSizeMode.Fixed
                    ItemSize = New Size(28, 150)
                    DrawMode = TabDrawMode.OwnerDrawFixed
                Else
                    SizeMode = TabSizeMode.Normal
                    DrawMode = TabDrawMode.Normal
                End If
            End Set
        End Property

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            MyBase.OnDrawItem(e)
            If e.Index < 0 OrElse e.Index >= TabPages.Count Then Exit Sub
            Dim selected As Boolean = e.Index = SelectedIndex
            Using background As New SolidBrush(If(selected, SystemColors.Window, SystemColors.Control))
                e.Graphics.FillRectangle(background, e.Bounds)
            End Using
            Dim bounds As Rectangle = e.Bounds
            bounds.Inflate(-4, 0)
            TextRenderer.DrawText(e.Graphics, TabPages(e.Index).Text.Trim(), If(selected, New Font(Font, FontStyle.Bold), Font), bounds,
                                  SystemColors.ControlText, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TabPageAdv
        Inherits TabPage

        Public Property Image As Image
        Public Property ImageSize As Size
        Public Property ShowCloseButton As Boolean
        Public Property ThemesEnabled As Boolean
    End Class

End Namespace

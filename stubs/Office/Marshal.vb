' Stand-in for System.Runtime.InteropServices.Marshal.ReleaseComObject as the add-in calls it:
' Mono's ReleaseComObject throws "Value must be a Com object" for the stand-in (managed) Outlook
' and Word objects. This global-namespace Marshal is found before the imported one, so the
' project's own calls stay as written. Real COM objects are still released.
Public NotInheritable Class Marshal

    Private Sub New()
    End Sub

    ''' <summary>Releases a real COM object; returns 0 for a stand-in (managed) object.</summary>
    Public Shared Function ReleaseComObject(o As Object) As Integer
        If o IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(o) Then
            Return System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
        End If
        Return 0
    End Function

End Class

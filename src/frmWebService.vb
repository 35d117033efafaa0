' A progress dialog for an online licence check. Load starts a timer and then starts the
' web-service call through oLicence. Each tick increments the elapsed counter and polls
' PrintJust1.oLicence.WebServiceCallReturned. When that flag is true, the timer stops, the licence
' message is shown and the button changes from Cancel to OK. Clicking the button stores its
' caption in Tag, so the caller can tell an abandoned check ("Cancel") from a finished one ("OK").
Imports CyviTia

Public Class frmWebService

    Private Sub frmWebService_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = String.Concat(AddinUtils.Info.ProductName, " Licencing Service")


        lblText.Text = String.Concat(AddinUtils.Info.ProductName,
                                     " is contacting the company's licencing service over the internet ",
                                     "to check whether you are licenced.",
                                       vbNewLine,
                                       vbNewLine,
                                     "This should take less than a minute.  ",
                                     "If it is taking too long just click the Cancel button.",
                                       vbNewLine,
                                       vbNewLine,
                                     "If you cancel or the method or it fails for any reason you will be ",
                                     "given the chance to send a licence request by email instead.")

        Button1.Text = "Cancel"

        ' The timer starts before the call so the counter runs while the check is under way.
        Timer1.Start()
        oLicence.StartCallToWebServiceForLicenceStatus()

    End Sub

    ''' <summary>
    ''' Counts timer ticks since Load and is shown as seconds. It is never reset.
    ''' </summary>
    Private ElapsedSeconds As Integer
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ElapsedSeconds += 1
        lblTime.Text = String.Concat(ElapsedSeconds.ToString, " seconds")
        ' If the flag never becomes true, the timer keeps ticking until the user closes the form.
        If PrintJust1.oLicence.WebServiceCallReturned Then
            Timer1.Stop()

            lblTime.Font = New Drawing.Font("Microsoft Sanse Serif", 8.25!, FontStyle.Bold)
            lblTime.Text = "Licencing service response"

            lblText.Text = oLicence.LicenceMessage

            Button1.Text = "OK"
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The caller compares against these caption strings, so renaming the button captions also
        ' changes the values placed in Tag.
        Me.Tag = Button1.Text
        Me.Close()
    End Sub
    
End Class

' An About box that shows the product name, a link to the company web address and a system
' summary. The summary in lblSysInfo depends on whether PrintJust1.oLicence reports a licence and,
' if it does, on where that licence came from.
Imports CyviTia

Public Class frmAbout

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = AddinUtils.Info.ProductName
        lblTitle.Text = AddinUtils.Info.ProductName
        Me.LinkLabel1.Text = AddinUtils.Info.CompanyWebAddress

        ' A Domain licence adds the licence message and the app data path. A File licence adds a
        ' fixed sentence. A WebService licence adds the message only.
        If PrintJust1.oLicence.Licenced Then
            Select Case PrintJust1.oLicence.LicenceFrom
                Case CyviTia.clsLicence.LicenceOrigin.Domain
                    Me.lblSysInfo.Text = String.Concat(AddinUtils.Info.EnvironmentSummary, vbNewLine, "*** Licence information ***", vbNewLine, PrintJust1.oLicence.LicenceMessage, vbNewLine, "App Data file location: ", AddinUtils.Info.AppDataFolderPath)

                Case CyviTia.clsLicence.LicenceOrigin.File
                    Me.lblSysInfo.Text = String.Concat(AddinUtils.Info.EnvironmentSummary, vbNewLine, "*** Licence information ***", vbNewLine, "Licenced to the current user on this machine.")

                Case CyviTia.clsLicence.LicenceOrigin.WebService
                    Me.lblSysInfo.Text = String.Concat(AddinUtils.Info.EnvironmentSummary, vbNewLine, "*** Licence information ***", vbNewLine, PrintJust1.oLicence.LicenceMessage)
                ' Any other origin leaves lblSysInfo with whatever text the designer gave it.
                Case Else
                    'do nothing
            End Select
        Else
            ' An unlicensed copy has no licence header and shows the EvalsUsed setting instead,
            ' for example "Unlicenced copy used 3 times."
            Me.lblSysInfo.Text = String.Concat(AddinUtils.Info.EnvironmentSummary,
                                     vbNewLine,
                                                "Unlicenced copy used ", CStr(My.Settings.EvalsUsed), " times.")
        End If

    End Sub

    Private Sub LinkLabel1_Click(sender As Object, e As EventArgs) Handles LinkLabel1.Click
        ' The address string is handed to the shell, which opens it with the default handler.
        Process.Start(AddinUtils.Info.CompanyWebAddress)
    End Sub
End Class

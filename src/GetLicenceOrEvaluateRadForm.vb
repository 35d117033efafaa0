' A welcome dialog that asks the user to choose between getting a licence and evaluating the
' add-in. Its caption, title and explanatory text are all built from AddinUtils.Info.ProductName.
' Each of the two buttons closes the form and leaves the choice in DialogResult: OK means get a
' licence and Cancel means evaluate. The code that opens the form reads that result.
Imports CyviTia

Public Class GetLicenceOrEvaluateRadForm

    Private Sub GetLicenceOrEvaluateRadForm_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' The text is filled in on Activated rather than Load, so it is rebuilt every time the form
    ''' regains focus. The output is the same each time because it depends only on the product name
    ''' and fixed strings.
    ''' </summary>
    Private Sub GetLicenceOrEvaluateRadForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Text = String.Format("{0} - {1}", AddinUtils.Info.ProductName, AddinUtils.Info.StrapLine())

        lblTitle.Text = String.Concat("Welcome to ", AddinUtils.Info.ProductName)

        ' The evaluation limit of 20 prints is written into this message as literal text and does
        ' not come from any setting.
        lblText.Text = String.Concat(AddinUtils.Info.ProductName,
                                        " is the add-in for Microsoft Outlook that lets you print just",
                                        " the latest email message without all the previous correspondence that is appended to it.",
                                          vbNewLine,
                                          vbNewLine,
                                        "If you, or your company, have already paid for ",
                                        AddinUtils.Info.ProductName,
                                        " click the Get licence button.",
                                        vbNewLine, vbNewLine,
                                        "When you do this ",
                                        AddinUtils.Info.ProductName,
                                        " will contact its company web site to check your licence eligibilty.",
                                        vbNewLine, vbNewLine,
                                        "If you just want to evaluate the software click the Evaluate button",
                                        vbNewLine, vbNewLine,
                                        "You will be able to print using ",
                                        AddinUtils.Info.ProductName,
                                        " 20 times before you need a licence.",
                                        vbNewLine, vbNewLine,
                                        "When you are ready to get a licence click the Request licence button",
                                        " with the key icon on the ",
                                        AddinUtils.Info.ProductName,
                                        " toolbar.")
    End Sub

    Private Sub RadButtonGetLicence_Click(sender As Object, e As EventArgs) Handles RadButtonGetLicence.Click
        ' OK tells the caller that the user chose to get a licence.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub RadButtonEvaluate_Click(sender As Object, e As EventArgs) Handles RadButtonEvaluate.Click
        ' Cancel tells the caller that the user chose to evaluate. If the form is shown modally,
        ' closing it with the title-bar button also gives Cancel, so that is read as Evaluate too.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class

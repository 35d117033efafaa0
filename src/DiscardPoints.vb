' Loads and saves a table of discard-point rows as an XML file in the add-in's app data folder,
' seeding a default list when no file exists yet. LoadXML and SaveXML each rebuild the same path
' into the shared strDiscardFile field, so they can run in either order. LoadXML calls
' AddDefaultentries only when the file is missing.
Imports CyviTia.AddinUtils

Partial Public Class DiscardPoints

    ''' <summary>
    ''' Full path of the XML file, set afresh by LoadXML and SaveXML before each use.
    ''' </summary>
    Private strDiscardFile As String

    Friend Sub LoadXML()
        Try

            strDiscardFile = Info.AppDataFolderPath & "\" & "PrintPage1DiscardPoints.xml"

            If (System.IO.File.Exists(strDiscardFile)) Then

                Try
                    Dim readerSettings As New System.Xml.XmlReaderSettings()
                    ' Prohibiting DTDs and clearing the resolver stops the read from pulling in
                    ' external entities or documents.
                    readerSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                    readerSettings.XmlResolver = Nothing
                    Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(strDiscardFile, readerSettings)
                        Me.ReadXml(reader)
                    End Using

                Catch ex As Exception
                    ' Defaults are added only when the file is absent, not when reading an
                    ' existing file fails.
                    Call ErrorHandler.Handle(ex, " ReadXML", "")
                End Try

            Else

                AddDefaultentries()

            End If

        Catch ex As Exception
            Call ErrorHandler.Handle(ex, " Getting path for discard points file", "")
        End Try

    End Sub

    Friend Sub SaveXML()
        Try

            strDiscardFile = Info.AppDataFolderPath & "\" & "PrintPage1DiscardPoints.xml"

            Try

                Me.WriteXml(strDiscardFile)

            Catch ex As Exception
                ' An exception with exactly this message is dropped unreported, and any other
                ' write failure goes to the error handler.
                If ex.Message = "The system detected a possible attempt to compromise security. Please ensure that you can contact the server that authenticated you." Then
                Else
                    Call ErrorHandler.Handle(ex, " WriteXML ", "")
                End If
            End Try

        Catch ex As Exception
            Call ErrorHandler.Handle(ex, " Getting path for DiscardPoints file", "")
        End Try
    End Sub

    Friend Sub AddDefaultentries()

        ' Rows are appended in this order. "NOTE:" appears twice, so ten rows are added, two of
        ' them identical.
        _DiscardPoints.AddDiscardPointsRow(True, "NOTE:", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "Disclaimer:", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "Confidential:", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "Confidentiality notice:", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "Confidentiality Notice", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "Please consider the environment before printing this email", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "This email is strictly confidential", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "©", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "NOTE:", "", False)
        _DiscardPoints.AddDiscardPointsRow(True, "This email is sent for an on behalf of", "", False)


    End Sub

End Class

' Saves the editor text of a PrintingFrm as a PDF file that the user picks in a save dialog, then
' confirms the save with a message box. FileSaveAs copies the editor's page layout into the save
' settings and saves only when the dialog returns OK. After a save it stores the saved file's
' folder and increments a counter in AppGlobals, and the next call reuses both as the dialog's
' starting folder and default name.
Imports TXTextControl
Imports Charting

Namespace PASS_2010
Public NotInheritable Class PrintOutputPDFFileHandler

    Private editor As TXTextControl.TextControl

    Public Sub New(ByVal mainForm As PrintingFrm)

        Me.editor = mainForm.textControl1

    End Sub

    Public Function FileSaveAs() As DialogResult

        Dim result As DialogResult

        Dim settings As New SaveSettings()
        Dim theMsg As String = ""
        Dim theTitle As String = ""

        ' Margins and page size go into the settings passed to Save, so the PDF uses the editor's
        ' layout.
        settings.PageMargins = Me.editor.PageMargins
        settings.PageSize = Me.editor.PageSize

Save:
        Try

            Dim saveFileDialog1 As New System.Windows.Forms.SaveFileDialog()
            With saveFileDialog1
                .Title = "Save output as..."
                .Filter = "PDF Files (*.pdf)|*.pdf"
                .DereferenceLinks = True
                .AddExtension = True
                .OverwritePrompt = True
                .AutoUpgradeEnabled = True
                .InitialDirectory = AppGlobals.LanguageCode
                ' With DefaultOne at 3 the suggested name is "PASS3".
                .FileName = "PASS" & AppGlobals.DefaultOne

                result = .ShowDialog

                System.Windows.Forms.Application.DoEvents()
                Select Case result
                    Case Windows.Forms.DialogResult.OK

                        Me.editor.Save(.FileName, StreamType.AdobePDF, settings)

                End Select

            End With

        Catch i As System.IO.IOException
            ' Returning to Save reopens the dialog after any failed save, with no retry limit,
            ' until a save succeeds or the user cancels.
            result = DialogResult.Retry
            theTitle = "Errore di salvataggio..."
            theMsg = "Errore durante il salvataggio... Strutture aperte o file in sola lettura"
            Dim x As MsgBoxResult = MsgBox(theMsg, MsgBoxStyle.Exclamation, theTitle)
            GoTo Save
        Catch ex As Exception
            result = DialogResult.Retry
            theTitle = "Errore di salvataggio..."
            theMsg = "Errore durante il salvataggio..."
            Dim x As MsgBoxResult = MsgBox(theMsg, MsgBoxStyle.Exclamation, theTitle)
            GoTo Save
        End Try

        ' A cancelled dialog falls through here, and the result is returned with no message.
        Select Case result

            Case DialogResult.OK

                ' The path comes from the settings passed to Save, not from the dialog.
                Dim savedFile As String = settings.SavedFile
                AppGlobals.LanguageCode = FileUtilities.GetParentPath(savedFile)

                ' 3 becomes 4, so the next default name is "PASS4".
                AppGlobals.DefaultOne += 1

                theTitle = "Salvataggio effettuato"
                theMsg = "Il file PDF " & FormattingHelpers.QuoteText(settings.SavedFile, False) & " è stato salvato con successo."

                Dim x As MsgBoxResult = MsgBox(theMsg, MsgBoxStyle.Information, theTitle)

        End Select

        Return result

    End Function

End Class
End Namespace

' Wraps the My.Forms properties of eight forms in getter methods, plus one setter for the macro
' form, so other code can reach these forms through method calls. Each method only reads or writes
' the matching property of this MyForms instance. A value stored through SetMacroForm is therefore
' what GetMacroForm's next call reads back through the same property.
Namespace My

    ' Accessors the code calls on My.Forms: each hands on to the form's default instance.
    Partial Friend Module MyProject
        Partial Friend NotInheritable Class MyForms
            Friend Function GetPassForm() As PASS_2010.PassFrm
                Return Me.PassFrm
            End Function
            Friend Function GetPanelForm() As PASS_2010.PanelFrm
                Return Me.PanelFrm
            End Function
            Friend Function GetFavoritesForm() As PASS_2010.FavoritesFrm
                Return Me.FavoritesFrm
            End Function
            Friend Function GetCitationForm() As PASS_2010.CitationFrm
                Return Me.CitationFrm
            End Function
            Friend Function GetRegistrationForm() As PASS_2010.RegistrationFrm
                Return Me.RegistrationFrm
            End Function
            Friend Function GetMacroForm() As PASS_2010.MacroFrm
                Return Me.MacroFrm
            End Function
            ''' <summary>
            ''' Writes to the same property that GetMacroForm reads.
            ''' </summary>
            Friend Sub SetMacroForm(ByVal value As PASS_2010.MacroFrm)
                Me.MacroFrm = value
            End Sub
            Friend Function GetContactUsForm() As PASS_2010.ContactUsFrm
                Return Me.ContactUsFrm
            End Function
            Friend Function GetAboutForm() As PASS_2010.AboutFrm
                Return Me.AboutFrm
            End Function
        End Class
    End Module

End Namespace

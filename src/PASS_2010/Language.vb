Namespace PASS_2010
''' <summary>
''' The panel's language resource (the Guide Me captions). Its resource file is not in the source, so each entry
''' returns its own name: the captions show which text is missing, and PanelFrm's running/stopped test, which compares
''' the close button's caption with cancel_wizard, still tells the two states apart.
''' </summary>
Friend Module Language

    Friend ReadOnly Property cancel_wizard As String
        Get
            Return "cancel_wizard"
        End Get
    End Property

    Friend ReadOnly Property guide_me_menu As String
        Get
            Return "guide_me_menu"
        End Get
    End Property

    Friend ReadOnly Property guide_me_stop_menu As String
        Get
            Return "guide_me_stop_menu"
        End Get
    End Property

End Module
End Namespace

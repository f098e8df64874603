Namespace My.Resources

    ''' <summary>The program's texts in Resources.resx, read through one resource manager.</summary>
    Friend Module Resources

        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        ''' <summary>Put before the path of an image file that does not exist.</summary>
        Friend ReadOnly Property ImageFilePath() As String
            Get
                Return ResourceManager.GetString("ImageFilePath")
            End Get
        End Property

        ''' <summary>Put before the error message when an EMF cannot be embedded.</summary>
        Friend ReadOnly Property EmbedEmf() As String
            Get
                Return ResourceManager.GetString("EmbedEmf")
            End Get
        End Property

        ''' <summary>Put before the error message when an EMF cannot be extracted.</summary>
        Friend ReadOnly Property ExtractEmf() As String
            Get
                Return ResourceManager.GetString("ExtractEmf")
            End Get
        End Property

    End Module

End Namespace

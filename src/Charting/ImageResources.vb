' Gives the forms their menu, toolbar, panel and dialog images through read-only properties, plus
' two Icon properties. Every Bitmap getter calls BlankImage, and every Icon getter converts a
' BlankImage result, so size, pixel format and resolution are set in one place and hold for all of
' them. No field keeps an image, so the module shares no state, there is no order in which the
' properties must be read, and each caller owns what it receives and may dispose it without
' affecting other readers.
Namespace Charting
''' <summary>
''' The program's images. Their art is not in the source, so each one is a blank placeholder of 16 by 16 pixels,
''' made new on each read as a resource would be.
''' </summary>
Friend Module ImageResources

    ' A screen resolution is given, as an image read from a resource carries one: under Mono a new
    ' bitmap has none, and the forms' image scaling copies it to the scaled bitmap.
    Friend Function BlankImage() As Bitmap
        ' Bitmap(width, height) uses the 32 bits per pixel ARGB format, so the image can carry
        ' transparency. Every property below takes its size from this line, so changing it changes
        ' every image and icon at once.
        Dim image As New Bitmap(16, 16)
        image.SetResolution(96, 96)
        Return image
    End Function

    ''' <summary>
    ''' Like every getter in the module, this one builds a new Bitmap on each read. A form that
    ''' assigns Help_Small to two buttons holds two separate bitmaps, and disposing one leaves the
    ''' other usable.
    ''' </summary>
    Friend ReadOnly Property Help_Small As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property HelpPDF_Small As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' ToggleToolbar1 to ToggleToolbar3 return identical pixels. Code that swaps among them to show
    ''' a toolbar state changes the object but not what is drawn.
    ''' </summary>
    Friend ReadOnly Property ToggleToolbar1 As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property ToggleToolbar2 As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property ToggleToolbar3 As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Procs_Favorites As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Procs_Favorites_Add As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Procs_Favorites_Add_Narrow As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Procs_Favorites_SendtoFavorites As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Procs_Recent As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' The Light and Dark variants of expand and collapse differ only by name. Each returns the
    ''' same blank image as the others.
    ''' </summary>
    Friend ReadOnly Property Panel_Expand_Light As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Panel_Expand_Dark As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Panel_Collapse_Light As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Panel_Collapse_Dark As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Variable_Selection_Button As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Spreadsheet As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property GuideMe As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property GuideMe_Stop As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' The six zoom images share size and content. Their bitmaps compare unequal by reference and
    ''' equal in pixels, so a caller can tell gold, white and red apart only by which property it
    ''' read.
    ''' </summary>
    Friend ReadOnly Property Zoom_Plus_Gold As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Zoom_Plus_White As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Zoom_Plus_Red As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Zoom_Minus_Gold As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Zoom_Minus_White As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Zoom_Minus_Red As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Quick_Lines As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Quick_Symbols As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Quick_Gradients As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Quick_Fills As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property PlotSetup_Histogram As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property PlotSetup_Scatterplot As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property PlotSetup_GroupSequential As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' PASS_Splash is built at the same 16 by 16 size as the small toolbar images, so a form that
    ''' shows it gets that as its natural image size.
    ''' </summary>
    Friend ReadOnly Property PASS_Splash As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' License_Accepted and License_NotAccepted return equal pixels, so the two states cannot be
    ''' told apart from the image itself.
    ''' </summary>
    Friend ReadOnly Property License_Accepted As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property License_NotAccepted As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property File_Reset As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property File_Print As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property File_PrintPreview As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property File_PageSetup As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Window_Output As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Window_Home As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Window_Gallery As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property TreeCircle_LightBlue As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property TreeCircle_Gold As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property TreeCircle_DarkBlue As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property TreeCircle_Blue As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Edit_Undo As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Edit_Redo As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Edit_Paste As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Edit_Cut As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Edit_Copy As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' The calculator images follow the same rule: a fresh bitmap per read, with nothing kept in
    ''' the module between calls.
    ''' </summary>
    Friend ReadOnly Property Calculator_Survival As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Calculator_Sm As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Calculator_SD As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Calculator_Props As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    Friend ReadOnly Property Calculator_ChiSquare As Bitmap
        Get
            Return BlankImage()
        End Get
    End Property

    ''' <summary>
    ''' GetHicon makes a new icon handle from a fresh blank bitmap, and Icon.FromHandle wraps that
    ''' handle. Each read of OutputIcon therefore gives a distinct Icon built from its own bitmap.
    ''' </summary>
    Friend ReadOnly Property OutputIcon As Icon
        Get
            Return Icon.FromHandle(BlankImage().GetHicon())
        End Get
    End Property

    ''' <summary>
    ''' GalleryIcon runs the same conversion as OutputIcon. The two icons are alike in size and
    ''' content and differ only as objects.
    ''' </summary>
    Friend ReadOnly Property GalleryIcon As Icon
        Get
            Return Icon.FromHandle(BlankImage().GetHicon())
        End Get
    End Property

End Module

End Namespace

' Scales forms, controls, images and line shapes by the screen scale factors held in
' AppGlobals.AnalysisData. It saves and restores window placement in INI settings files through
' the Win32 profile-string API. It also sets up the per-user folders and settings file paths,
' clears work files at startup and names the Windows version. Every routine reads or writes shared
' AppGlobals state, so call order matters. EnsureWorkFolder fills InputPath and the settings file
' paths (SourceName, TargetName, FilterText). WriteIniValue, ReadIniValue, InitializeAppFolders,
' DeleteFilesByExtension and CleanupOnStartup all depend on those values.
Imports System.IO

Namespace Charting
Module ScreenLayoutHelper
#Region "System functions"
    '========================================================================================
    'Get Windows Dir
    '========================================================================================
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    '========================================================================================
    'Get special folder (AppData, Desktop, My Documents etc) path
    '========================================================================================

    '========================================================================================
    'Win API calls - unicode
    '========================================================================================
#End Region

#Region "form & control resize/reposition functions"
    '========================================================================================
    Public Sub ScaleForm(ByRef frm As Form)
        ' Control.Scale resizes and moves the form and all of its child controls in one call, so a
        ' form scaled here must not also have its children scaled one by one.
        If AppGlobals.AnalysisData.ScalingActive Then
            frm.Scale(New SizeF(AppGlobals.AnalysisData.ScaleFactorX, AppGlobals.AnalysisData.ScaleFactorY))
        End If
    End Sub
    '========================================================================================
    Public Function ScaleX(ByVal value As Double) As Double
        'pix conv. horiz.
        If AppGlobals.AnalysisData.ScalingActive Then
            ' With ScalingActive False the value comes back unchanged, so callers can use ScaleX
            ' freely, whether or not scaling is on.
            Return value * AppGlobals.AnalysisData.ScaleFactorX
        End If
        Return value
    End Function
    Public Function ScaleX(ByVal value As Integer) As Integer
        'pix conv. horiz.
        If AppGlobals.AnalysisData.ScalingActive Then
            ' The product is a floating value, and assigning it to the Integer result rounds to
            ' the nearest whole number, with halves going to the even one. For example, 101 * 1.5
            ' = 151.5 becomes 152, and 125 * 1.5 = 187.5 becomes 188.
            Return value * AppGlobals.AnalysisData.ScaleFactorX
        End If
        Return value
    End Function
    Public Function ScaleY(ByVal value As Double) As Double
        'pix conv. vert.
        If AppGlobals.AnalysisData.ScalingActive Then
            Return value * AppGlobals.AnalysisData.ScaleFactorY
        End If
        Return value
    End Function
    Public Function ScaleY(ByVal value As Integer) As Integer
        'pix conv. vert.
        If AppGlobals.AnalysisData.ScalingActive Then
            ' Rounds the same way as the Integer ScaleX overload. With factor 1.25, 30 becomes
            ' 37.5 and rounds to 38.
            Return value * AppGlobals.AnalysisData.ScaleFactorY
        End If
        Return value
    End Function

    '========================================================================================
    'scale image to size described by factor or external
    '========================================================================================
    Public Function ResizeImage(ByVal source As Image, Optional ByVal factor As Double = 1, Optional ByVal useScreenScale As Boolean = True) As Image
        ' noscale is True when a resized copy must be drawn: either screen scaling applies or an
        ' explicit factor other than 1 was given.
        Dim noscale As Boolean
        Dim gr As Graphics
        Dim x, y As Double

        If useScreenScale Then
            If AppGlobals.AnalysisData.ScalingActive Then noscale = True
        End If
        ' An explicit factor forces a resize even when screen scaling is off.
        If factor <> 1 Then noscale = True
        If noscale Then
            ' With useScreenScale True, the screen factors are multiplied in here whether or not
            ' ScalingActive is set. ResizeAllImages passes 0.12 this way, so with ScaleFactorX 1.5
            ' the width factor is 0.18 and a 200-pixel-wide image becomes CInt(36) = 36 pixels
            ' wide.
            If useScreenScale Then
                x = AppGlobals.AnalysisData.ScaleFactorX * factor
                y = AppGlobals.AnalysisData.ScaleFactorY * factor
            Else
                x = factor
                y = factor
            End If
            Dim bm, bm_source As System.Drawing.Bitmap
            ' The implicit cast requires source to be a Bitmap; another Image type such as a
            ' metafile fails here.
            bm_source = source
            bm = New System.Drawing.Bitmap(CInt(bm_source.Width * x), CInt(bm_source.Height * y))
            ' A bitmap the program draws has no resolution under Mono (0, which SetResolution refuses);
            ' the new one then keeps none either.
            If bm_source.HorizontalResolution > 0 Then bm.SetResolution(bm_source.HorizontalResolution, bm_source.VerticalResolution)
            ' The whole source is drawn into the new bitmap's full area with bicubic
            ' interpolation. The destination rectangle uses the same scaled width and height as
            ' the bitmap, so no border is left.
            gr = Graphics.FromImage(bm)
            gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            gr.DrawImage(bm_source, New Rectangle(0, 0, bm_source.Width * x, bm_source.Height * y), 0, 0, bm_source.Width, bm_source.Height, GraphicsUnit.Pixel)
            gr.Dispose()
            Return bm
        End If
        ' When nothing is scaled the same Image instance is returned, not a copy, so a caller must
        ' not dispose the result as if it were separate from source.
        Return source
    End Function
    '====================================================================================
    'resize root-level button image(master)
    '===================================================================================
    Public Sub ResizeAllImages()
        ' Only entries from index 1 up to the upper bound are processed; index 0 is not touched.
        For i As Integer = 1 To UBound(AppGlobals.RegionRecords)
            If AppGlobals.RegionRecords(i).SourceImage Is Nothing Then Continue For
            ' Each entry's Image is rebuilt from its SourceImage, not from the current Image.
            ' Repeated calls therefore do not compound the shrink.
            AppGlobals.RegionRecords(i).Image = ResizeImage(AppGlobals.RegionRecords(i).SourceImage, 0.12, True)
        Next i
    End Sub

    '========================================================================================
    'resize buttons with a given text, also inside nested containers
    Public Sub ResizeNamedButtons(ByRef parent As Control, ByVal buttonText As String, ByVal height As Integer, ByVal width As Integer)
        'resize control (button) only; buttonText=text of the button, height/width=new size
        'text entry control is NOT resized here
        Dim t As Control
        ' Walks the control tree depth first. Nested containers are searched but never resized
        ' themselves, even if their text matches.
        For Each t In parent.Controls
            If RichTextFormatter.IsNestedContainer(t) Then
                ResizeNamedButtons(t, buttonText, height, width)
                Continue For
            End If
            Dim btn As Button = TryCast(t, Button)
            If btn Is Nothing Then Continue For
            ' Only Buttons whose Text equals buttonText exactly get the new size. Their location
            ' is left as it is.
            If t.Text = buttonText Then
                t.Size = New Size(width, height)
            End If
        Next
    End Sub

    '========================================================================================
    Public Sub ScaleLineShapes(ByRef shapes As Microsoft.VisualBasic.PowerPacks.ShapeContainer)
        'resizes the lines in a shape container
        For Each s As Microsoft.VisualBasic.PowerPacks.LineShape In shapes.Shapes
            ' Each endpoint goes through ScaleX or ScaleY, so the lines stay where they are when
            ' scaling is inactive. The For Each casts every shape in the container to LineShape,
            ' so the container is expected to hold only lines.
            s.X1 = ScaleX(s.X1)
            s.X2 = ScaleX(s.X2)
            s.Y1 = ScaleY(s.Y1)
            s.Y2 = ScaleY(s.Y2)
        Next s
    End Sub
    '====================================================================================
    'create image as icon
    Public Function CreateIcon(ByVal source As Image, ByVal iconSize As Integer, ByVal keepAspect As Boolean) As Icon
        'draw image into a square of iconSize x iconSize; keepAspect=keep proportions (centred) if the image is not square
        Dim bm As Bitmap
        Dim gr As Graphics
        Dim destX, destY, destWidth, destHeight As Integer
        ' The bitmap is always square at iconSize; only the drawn area inside it changes with
        ' keepAspect.
        bm = New Bitmap(iconSize, iconSize)
        gr = Graphics.FromImage(bm)
        ' A square source, or keepAspect False, is stretched over the whole square.
        If (Not keepAspect) OrElse (source.Height = source.Width) Then
            destX = 0
            destY = 0
            destWidth = iconSize
            destHeight = iconSize
        Else
            ' Example: a 200x100 source with iconSize 32 gives ratio 2. That yields destWidth 32,
            ' destHeight Fix(16) = 16, and destY (32-16)/2 = 8, centring the image vertically.
            Dim ratio As Single = CSng(source.Width) / CSng(source.Height)
            Select Case ratio
                Case Is > 1
                    destWidth = iconSize
                    destHeight = Fix(iconSize / ratio)
                    destX = 0
                    ' The division is floating point and is rounded on assignment, with halves
                    ' going to the even number. A leftover of 11 gives 5.5, which becomes 6.
                    destY = (iconSize - destHeight) / 2
                ' Covers portrait sources, since the square case was handled above. A 100x200
                ' source at 32 gives ratio 0.5, so destWidth is 16 and destX is 8.
                Case Else
                    destWidth = Fix(iconSize * ratio)
                    destHeight = iconSize
                    destY = 0
                    destX = (iconSize - destWidth) / 2
            End Select
        End If
        gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        gr.DrawImage(source, destX, destY, destWidth, destHeight)
        gr.Flush()
        ' GetHicon creates a native icon from the bitmap, and Icon.FromHandle wraps that handle.
        Return Icon.FromHandle(bm.GetHicon())
    End Function


    '========================================================================================
    Public Sub ScaleControl(ByRef ctl As Control)
        'controls get a single resize command
        If AppGlobals.AnalysisData.ScalingActive Then
            ' Unlike ScaleControlLayout, Control.Scale also scales the control's children and its
            ' location.
            ctl.Scale(New SizeF(AppGlobals.AnalysisData.ScaleFactorX, AppGlobals.AnalysisData.ScaleFactorY))
        End If
    End Sub


    '========================================================================================
    Public Sub ScaleControlLayout(ByRef ctl As Control, ByVal moveToo As Boolean)
        'resizes the control; with moveToo=true its location is scaled too
        Dim iw, ih, rx, ry As Integer
        ' Does nothing when scaling is inactive, so the control keeps its designer size.
        If Not AppGlobals.AnalysisData.ScalingActive Then Exit Sub
        ' Width and height are scaled separately, and each is rounded when it is assigned to an
        ' Integer. For example, width 75 at factor 1.25 = 93.75 becomes 94.
        iw = ctl.Width * AppGlobals.AnalysisData.ScaleFactorX
        ih = ctl.Height * AppGlobals.AnalysisData.ScaleFactorY
        ctl.Size = New Size(iw, ih)
        ' Only the control's own location is scaled here; child controls are not resized by this
        ' sub.
        If moveToo Then
            rx = ctl.Location.X * AppGlobals.AnalysisData.ScaleFactorX
            ry = ctl.Location.Y * AppGlobals.AnalysisData.ScaleFactorY
            ctl.Location = New Point(rx, ry)
        End If
    End Sub

    '========================================================================================
    Public Sub EmptyHandler()
    End Sub

    '========================================================================================
    'store position & size of a form (normal window state only)
    Friend Sub SaveWindowState(ByRef frm As Form)
        With frm
            ' Position and size are stored only for a normal window, so a maximized or minimized
            ' form keeps its last normal placement in the Fallback file. PlaceFormOnScreen reads
            ' these four values back with the same resource ids (35849 left, 275574 top, 312549
            ' height, 71862 width).
            If .WindowState = FormWindowState.Normal Then
                WriteIniValue(SettingsFile.Fallback, .Name, StringTable5.GetResourceId(35849), Trim(CStr(.Left)), True)
                WriteIniValue(SettingsFile.Fallback, .Name, StringTable5.GetResourceId(275574), Trim(CStr(.Top)), True)
                WriteIniValue(SettingsFile.Fallback, .Name, StringTable5.GetResourceId(312549), Trim(CStr(.Height)), True)
                WriteIniValue(SettingsFile.Fallback, .Name, StringTable5.GetResourceId(71862), Trim(CStr(.Width)), True)
            End If
            ' ProcessIndex goes to the Main settings file in every window state, unlike the
            ' placement values above.
            WriteIniValue(SettingsFile.Main, StringTable5.GetResourceId(305255), StringTable5.GetResourceId(305270), Trim(CStr(AppGlobals.ProcessIndex)), True)
        End With
    End Sub

    '========================================================================================
    'as above, under a given section name (form name if empty)
    Friend Sub SaveWindowStateAs(ByRef frm As Form, ByVal sectionName As String)
        With frm
            ' An empty section name falls back to the form's Name, the same rule PlaceFormOnScreen
            ' applies when given a section name. Unlike SaveWindowState, this sub does not write
            ' ProcessIndex.
            If Len(sectionName) = 0 Then sectionName = .Name
            If .WindowState = FormWindowState.Normal Then
                WriteIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(35849), Trim(CStr(.Left)), True)
                WriteIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(275574), Trim(CStr(.Top)), True)
                WriteIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(312549), Trim(CStr(.Height)), True)
                WriteIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(71862), Trim(CStr(.Width)), True)
            End If
        End With
    End Sub

    Friend Sub SaveWindowState(ByRef frm As Form, ByVal extraValue As String)
        SaveWindowState(frm)
        ' The extra value is stored under the form's Name in any window state. The seven-argument
        ' PlaceFormOnScreen reads it back with key id 312562.
        WriteIniValue(SettingsFile.Fallback, frm.Name, StringTable5.GetResourceId(312562), Trim(extraValue), True)
    End Sub

    Friend Sub SaveWindowState(ByRef frm As Form, ByVal extraValue As String, ByVal extraValue2 As String)
        SaveWindowState(frm, extraValue)
        ' Chains through the one-extra-value overload, so the placement, ProcessIndex and both
        ' extras are all written. PlaceFormOnScreen reads the second extra back with key id
        ' 312573.
        WriteIniValue(SettingsFile.Fallback, frm.Name, StringTable5.GetResourceId(312573), Trim(extraValue2), True)
    End Sub

    '========================================================================================
    'restore stored position & size of a form, kept inside the screens' working area
    Friend Sub PlaceFormOnScreen(ByRef frm As Form, ByVal defaultWidth As Integer, ByVal defaultHeight As Integer, ByVal minWidth As Integer, ByVal minHeight As Integer, Optional ByVal sectionName As String = "")
        Dim maxBottom, maxRight, minLeft, minTop As Integer
        ' The defaults and minimums are scaled up front, so they are compared with stored values
        ' in the same screen pixels that SaveWindowState recorded.
        defaultWidth = ScaleX(defaultWidth)
        defaultHeight = ScaleY(defaultHeight)
        minWidth = ScaleX(minWidth)
        minHeight = ScaleY(minHeight)
        Dim posHeight, posLeft As Integer
        Dim screens() As Rectangle
        Dim posTop, posWidth, k As Integer
        With frm
            If Len(sectionName) = 0 Then sectionName = .Name
            ' Val reads the leading number of the stored text, and text that is not numeric gives
            ' 0. The same resource id 1949 is the default for both left and top.
            posLeft = CInt(Val(ReadIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(35849), StringTable5.GetResourceId(1949), 500)))
            posTop = CInt(Val(ReadIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(275574), StringTable5.GetResourceId(1949), 500)))
            posWidth = CInt(Val(ReadIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(71862), CStr(defaultWidth), 500)))
            posHeight = CInt(Val(ReadIniValue(SettingsFile.Fallback, sectionName, StringTable5.GetResourceId(312549), CStr(defaultHeight), 500)))
            ' A stored size below the minimum is replaced by the default size, not by the minimum.
            If posWidth < minWidth Then posWidth = defaultWidth
            If posHeight < minHeight Then posHeight = defaultHeight
            ' The array gets one slot per screen plus slot 0, which is left unused because the
            ' loop fills slots 1 to Count.
            ReDim screens(Screen.AllScreens.Count())
            ' Builds the bounding box of all screens' working areas. The min and max values start
            ' at 0, so the origin is always inside the box.
            For k = 1 To Screen.AllScreens.Count()
                screens(k) = Screen.AllScreens(k - 1).WorkingArea
                If screens(k).Left < minLeft Then minLeft = screens(k).Left
                If screens(k).Top < minTop Then minTop = screens(k).Top
                If screens(k).Right > maxRight Then maxRight = screens(k).Right
                If screens(k).Bottom > maxBottom Then maxBottom = screens(k).Bottom
            Next k
            ' Right and bottom edges are clamped first, then left and top, so a form larger than
            ' the box ends up at the box's left or top edge. Example: working areas
            ' (0,0)-(1920,1040) and (1920,0)-(3840,1040) give maxRight 3840. A stored left of 3700
            ' with width 400 is then moved to 3440.
            If posLeft + posWidth > maxRight Then posLeft = maxRight - posWidth
            If posTop + posHeight > maxBottom Then posTop = maxBottom - posHeight
            ' The clamp uses the bounding box, not any single screen, so a form can still sit
            ' partly where no screen lies when the monitors differ in size.
            If posLeft < minLeft Then posLeft = minLeft
            If posTop < minTop Then posTop = minTop
            .Left = posLeft
            .Top = posTop
            .Width = posWidth
            .Height = posHeight
        End With
    End Sub

    Friend Sub PlaceFormOnScreen(ByRef frm As Form, ByVal defaultWidth As Integer, ByVal defaultHeight As Integer, ByVal minWidth As Integer, ByVal minHeight As Integer, ByRef extraValue As String, ByVal extraDefault As String)
        ' Passing "" makes the base overload use the form's Name as the section, the same section
        ' the extra value is read from.
        PlaceFormOnScreen(frm, defaultWidth, defaultHeight, minWidth, minHeight, "")
        With frm
            ' The value passes through Val, so the caller gets numeric text: "12abc" becomes "12",
            ' and text that is not numeric becomes "0". The default is treated the same way.
            extraValue = CStr(Val(ReadIniValue(SettingsFile.Fallback, .Name, StringTable5.GetResourceId(312562), extraDefault, 500)))
        End With
    End Sub

    Friend Sub PlaceFormOnScreen(ByRef frm As Form, ByVal defaultWidth As Integer, ByVal defaultHeight As Integer, ByVal minWidth As Integer, ByVal minHeight As Integer, ByRef extraValue As String, ByVal extraDefault As String, ByRef extraValue2 As String, ByVal extraDefault2 As String)
        PlaceFormOnScreen(frm, defaultWidth, defaultHeight, minWidth, minHeight, extraValue, extraDefault)
        With frm
            ' Placement and the first extra value are read first through the chained overload. The
            ' second extra is then read and normalised through Val in the same way.
            extraValue2 = CStr(Val(ReadIniValue(SettingsFile.Fallback, .Name, StringTable5.GetResourceId(312573), extraDefault2, 500)))
        End With
    End Sub

    '========================================================================================
    Public Sub ApplyPanelBackground(ByRef pnl As Panel)
        ' The panel's background is replaced on every call with a new image from GradientImages.
        pnl.BackgroundImage = GradientImages.CreateSimplePanelImage(pnl, 2)
    End Sub
#End Region

#Region "file/dir functions"
    '========================================================================================
    'get path of a special folder (5 = documents, 26 = application data)
    Public Function GetSpecialFolderPath(ByRef folderId As Integer) As String
        Dim result As Integer
        ' A 260-character buffer of NUL characters is handed to GetFolderPath to receive the path.
        Dim folderPath As String = New String(ChrW(0), 260)
        result = GetFolderPath(0, folderId, 0, 0, folderPath)
        Select Case result
            Case 0
                ' On result 0 the text is cut just before the first occurrence of the resource
                ' 312584 string. That string must be present, because InStr returning 0 would make
                ' the Left length -1, which raises an error.
                folderPath = Left(folderPath, InStr(folderPath, StringTable5.GetResourceId(312584)) - 1)
            Case 1
                MsgBox(StringTable5.GetResourceId(312587))
            ' For result 1, E_INVALIDARG and any other result, the buffer is returned at its full
            ' 260 characters as it stands.
            Case -2147024809    'E_INVALIDARG
        End Select
        Return folderPath
    End Function

    '========================================================================================
    'delete files from the input dir
    Public Sub DeleteFilesByExtension(Optional ByVal extension As String = "")
        '===================================================================================
        'extension=type of files to be deleted; empty deletes all files
        '===================================================================================
        'folder=directory info
        Dim folder As New DirectoryInfo(AppGlobals.InputPath)
        'files=file info
        Dim files() As FileInfo = folder.GetFiles()
        ' i and j serve the two loops separately; both walk the same file list, which is read once
        ' before any deletion.
        Dim i As FileInfo
        Dim j As FileInfo
        If Len(extension) > 0 Then
            'delete only files with the given extension
            For Each i In files
                ' FileInfo.Extension includes the leading dot, so extension must be given as
                ' ".ext" and must match exactly.
                If i.Extension <> extension Then Continue For
                ' GetFiles() lists only files directly in InputPath, so files in subfolders are
                ' never deleted. An error from DeleteFile, such as on a locked file, ends the loop
                ' and reaches the caller.
                My.Computer.FileSystem.DeleteFile(folder.ToString & StringTable5.GetResourceId(21941) & i.Name)
            Next
        Else
            'no extension given - delete all files
            For Each j In files
                My.Computer.FileSystem.DeleteFile(folder.ToString & StringTable5.GetResourceId(21941) & j.Name)
            Next
        End If
    End Sub
#End Region

#Region "startup functions"
    '===================================================================
    'clear the work files when this is the only running instance
    '===================================================================
    Public Sub CleanupOnStartup()
        'Gets the filename of the main module for this process.
        Dim str As String = System.Diagnostics.Process.GetCurrentProcess().MainModule.ModuleName
        'Gets the name (w/o file extension) of the module
        Dim p2 As String = System.IO.Path.GetFileNameWithoutExtension(str)
        'If this is the only instance running, delete leftover files
        If System.Diagnostics.Process.GetProcessesByName(p2).Length = 1 Then
            ' Removes every file in InputPath, which EnsureWorkFolder must already have set. The
            ' check counts processes by the current module's name without its extension, so a
            ' second running copy leaves the files in place.
            DeleteFilesByExtension("")
        End If
    End Sub

    '========================================================================================
    'store the windows version and its display name
    Public Sub DetectWindowsVersion()
        ' The major and minor numbers are stored before the name is chosen, and the name is built
        ' from these stored copies.
        AppGlobals.SummaryData.Version.Major = Environment.OSVersion.Version.Major
        AppGlobals.SummaryData.Version.Minor = Environment.OSVersion.Version.Minor
        ' Minor versions other than 0 and 1 for majors 6 to 9 get the same name as Case Else. Major
        ' 10 and above go to Case Else.
        Select Case AppGlobals.SummaryData.Version.Major
            Case 6 To 9
                ' Minor 0 and minor 1 each map to a fixed resource string; any other minor builds
                ' "prefix & major & separator & minor" from resources.
                If AppGlobals.SummaryData.Version.Minor = 0 Then
                    AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312650)
                ElseIf AppGlobals.SummaryData.Version.Minor = 1 Then
                    AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(1643)
                Else
                    AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312817) & CStr(AppGlobals.SummaryData.Version.Major) & StringTable5.GetResourceId(80413) & CStr(AppGlobals.SummaryData.Version.Minor)
                End If
            Case 5
                ' For major 5, a minor other than 0 or 1 leaves OsName as it was before the call.
                If AppGlobals.SummaryData.Version.Minor = 0 Then
                    AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312677)
                ElseIf AppGlobals.SummaryData.Version.Minor = 1 Then
                    AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312702)
                End If
            Case 4
                AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312723)
            Case 3
                AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312774)
            Case Else
                ' Example: version 10.0 gives the resource 312817 text, then "10", then the
                ' resource 80413 text, then "0".
                AppGlobals.SummaryData.OsName = StringTable5.GetResourceId(312817) & CStr(AppGlobals.SummaryData.Version.Major) & StringTable5.GetResourceId(80413) & CStr(AppGlobals.SummaryData.Version.Minor)
        End Select
    End Sub
#End Region

#Region "settings functions"
    '========================================================================================
    Public Enum DpiMode
        ''' <summary>
        ''' Values 0 to 2, ordered from no DPI awareness up to per-monitor awareness.
        ''' </summary>
        Unaware = 0
        SystemAware = 1
        PerMonitorAware = 2
    End Enum

    ''' <summary>
    ''' Selects the file that WriteIniValue and ReadIniValue use. Main maps to SourceName, Layout to
    ''' StatusText, Profile to FilterText and Fallback to TargetName. Reserved has no case there, so
    ''' its path stays Nothing.
    ''' </summary>
    Public Enum SettingsFile
        Main = 0
        Layout = 1
        Profile = 2
        Fallback = 3
        Reserved = 4
    End Enum

    '========================================================================================
    Public Sub WriteIniValue(ByVal file As SettingsFile, ByVal section As String, ByVal key As String, ByVal value As String, Optional ByVal escapeText As Boolean = True)
        'writes a value to one of the settings files
        'file=settings file, section=section name, key=the key, value=the value, escapeText=escape the separator text
        Dim result As Integer
        Dim iniPath As String = Nothing
        Dim attempts As Integer = 0
        Select Case file
            Case SettingsFile.Main
                iniPath = AppGlobals.SourceName
            Case SettingsFile.Profile
                iniPath = AppGlobals.FilterText
            Case SettingsFile.Layout
                iniPath = AppGlobals.StatusText
            Case SettingsFile.Fallback
                iniPath = AppGlobals.TargetName
        End Select

        Try
        Catch ex As Exception
        End Try

        'escape the separator text prior to write
        If escapeText Then
            ' Each occurrence of AppGlobals.DisplayText is swapped for the resource 312834 text,
            ' and ReadIniValue swaps it back on read. Writing with escapeText False skips this, so
            ' such a value comes back changed if it contains the escape text.
            If InStr(value, AppGlobals.DisplayText) <> 0 Then
                value = Replace(value, AppGlobals.DisplayText, StringTable5.GetResourceId(312834))
            End If
        End If

        Do
            ' WritePrivateProfileString returns 0 on failure, so the call repeats until it returns
            ' nonzero.
            result = WritePrivateProfileString(section, key, value, iniPath)
            attempts += 1
            ' When the first ten calls all fail, the message appears after the eleventh call and
            ' the sub returns without raising an error. Only the message for files other than
            ' Layout includes the path.
            If attempts > 10 Then
                'write keeps failing
                If file <> SettingsFile.Layout Then
                    MsgBox(StringTable5.GetResourceId(312837) & iniPath)
                Else
                    MsgBox(StringTable5.GetResourceId(312914))
                End If
                Exit Sub
            End If
        Loop While result = 0
    End Sub

    '========================================================================================
    Public Function ReadIniValue(ByRef file As SettingsFile, ByRef section As String, ByRef key As String, ByRef defaultValue As String, Optional ByVal maxLength As Integer = 500) As String
        'read a value from one of the settings files. section=section, key=key, defaultValue=dflt value, maxLength=maxlen of retrieved setting
        Dim iniPath As String = Nothing
        Dim length As Integer
        ' The buffer is maxLength spaces. One less is passed as its size, leaving room for the
        ' terminating NUL that the API writes.
        Dim result As String = Microsoft.VisualBasic.Space(maxLength)
        Try
            Select Case file
                Case SettingsFile.Main
                    iniPath = AppGlobals.SourceName
                Case SettingsFile.Profile
                    iniPath = AppGlobals.FilterText
                Case SettingsFile.Layout
                    iniPath = AppGlobals.StatusText
                Case SettingsFile.Fallback
                    iniPath = AppGlobals.TargetName
            End Select
            ' defaultValue is ByRef, so an empty default is replaced in the caller's variable too.
            ' That is why InitializeAppFolders resets y before each read. The sentinel lets a
            ' missing key with no default be told apart from a stored value.
            If defaultValue = "" Then defaultValue = StringTable5.GetResourceId(312965)
            length = GetPrivateProfileString(section, key, defaultValue, result, maxLength - 1, iniPath)
        Catch ex As Exception
            ' A failure in the lookup is treated the same as an empty result.
            length = 0
        End Try
        ' With length 0 the next line cuts result to "", so an empty stored value or a failed call
        ' returns "" whatever the default. A missing key with default "500" returns "500", because
        ' the API copies the default and reports length 3.
        If length = 0 Then result = defaultValue
        result = Left(result, length)
        ' Getting the sentinel back means no value was found and no default was given, so it
        ' becomes "". A stored value equal to the sentinel also reads as "".
        If result = StringTable5.GetResourceId(312965) Then result = ""
        If Len(result) > 0 Then
            'restore the escaped separator text on read
            If InStr(result, StringTable5.GetResourceId(312834)) <> 0 Then
                ' Undoes the escaping that WriteIniValue applies, restoring
                ' AppGlobals.DisplayText.
                result = Replace(result, StringTable5.GetResourceId(312834), AppGlobals.DisplayText)
            End If
        End If
        Return result
    End Function

    '========================================================================================
    Public Function ReadIniValue(ByRef file As SettingsFile, ByRef section As String, ByRef key As String, ByRef defaultValue As String) As String
        'same as above with maxlen=50000
        Return ReadIniValue(file, section, key, defaultValue, 50000)
    End Function

#End Region

#Region "pkg specific"
    '========================================================================================
    'init folder entries for a given user(always present)
    Public Sub InitializeAppFolders()
        'reads the folder settings for current user & creates the dirs if missing
        Dim s, p, x, y As String
        'get base dir
        AppGlobals.DateText = GetSpecialFolderPath(5)

        ' The trailing separator is trimmed so the paths built below can add exactly one separator
        ' each.
        TextUtilities.TrimTrailingSeparator(AppGlobals.DateText)

        'looks in the section shared by all pkgs
        s = StringTable5.GetResourceId(87049)
        p = StringTable5.GetResourceId(84237)  'fixed value
        y = ""  'must pass y in as an empty string i.e. not nothing
        ' All reads go to the Main file at AppGlobals.SourceName, so EnsureWorkFolder must have
        ' set that path first.
        AppGlobals.LanguageCode = ReadIniValue(SettingsFile.Main, s, p, y, 500)

        p = StringTable5.GetResourceId(312968)  'fixed value
        y = ""  'must pass y in as an empty string i.e. not nothing
        AppGlobals.UserName = ReadIniValue(SettingsFile.Main, s, p, y, 500)

        p = StringTable5.GetResourceId(312995)  'fixed value
        y = ""  'must pass y in as an empty string i.e. not nothing
        AppGlobals.ComputerName = ReadIniValue(SettingsFile.Main, s, p, y, 500)

        p = StringTable5.GetResourceId(290210)  'fixed value
        y = ""  'must pass y in as an empty string i.e. not nothing
        AppGlobals.CultureName = ReadIniValue(SettingsFile.Main, s, p, y, 500)

        ' An unset folder defaults to a path under the documents base: DateText, separator,
        ' LastMessage, then a resource suffix that differs for each of the four folders.
        If AppGlobals.LanguageCode = "" Then AppGlobals.LanguageCode = AppGlobals.DateText & StringTable5.GetResourceId(21941) & AppGlobals.LastMessage & StringTable5.GetResourceId(313022)
        If AppGlobals.UserName = "" Then AppGlobals.UserName = AppGlobals.DateText & StringTable5.GetResourceId(21941) & AppGlobals.LastMessage & StringTable5.GetResourceId(313039)
        If AppGlobals.ComputerName = "" Then AppGlobals.ComputerName = AppGlobals.DateText & StringTable5.GetResourceId(21941) & AppGlobals.LastMessage & StringTable5.GetResourceId(313070)
        If AppGlobals.CultureName = "" Then AppGlobals.CultureName = AppGlobals.DateText & StringTable5.GetResourceId(21941) & AppGlobals.LastMessage & StringTable5.GetResourceId(313111)

        s = StringTable5.GetResourceId(87049)  'shared section
        p = StringTable5.GetResourceId(313122)  'fixed value
        ' x is a String, so False is stored as the text "False" and passed as the default.
        x = False   'dflt
        AppGlobals.IsVisible = ReadIniValue(SettingsFile.Main, s, p, x, 500)

        ' The folders are created only while this flag reads as False, and the flag is then
        ' written as True. Later runs therefore skip creating them and rely on the fallback below.
        If AppGlobals.IsVisible = False Then
            If FileUtilities.DirectoryExists(AppGlobals.LanguageCode) = False Then
                Directory.CreateDirectory(AppGlobals.LanguageCode)
            End If
            If FileUtilities.DirectoryExists(AppGlobals.UserName) = False Then
                Directory.CreateDirectory(AppGlobals.UserName)
            End If
            If FileUtilities.DirectoryExists(AppGlobals.ComputerName) = False Then
                Directory.CreateDirectory(AppGlobals.ComputerName)
            End If
            If FileUtilities.DirectoryExists(AppGlobals.CultureName) = False Then
                Directory.CreateDirectory(AppGlobals.CultureName)
            End If
            ' The Boolean True is converted to its text "True" when passed as the String value.
            WriteIniValue(SettingsFile.Main, StringTable5.GetResourceId(87049), StringTable5.GetResourceId(313122), True, True)
        End If
        'fall back to the base dir where a dir is missing
        If FileUtilities.DirectoryExists(AppGlobals.LanguageCode) = False Then AppGlobals.LanguageCode = AppGlobals.DateText
        ' Any folder still missing, for example one deleted after the flag was set, is pointed at
        ' DateText itself, so all four fields always name an existing directory or the base.
        If FileUtilities.DirectoryExists(AppGlobals.UserName) = False Then AppGlobals.UserName = AppGlobals.DateText
        If FileUtilities.DirectoryExists(AppGlobals.ComputerName) = False Then AppGlobals.ComputerName = AppGlobals.DateText
        If FileUtilities.DirectoryExists(AppGlobals.CultureName) = False Then AppGlobals.CultureName = AppGlobals.DateText
    End Sub

    '========================================================================================
    'update the data dir for current user (may not be present)
    '========================================================================================
    Public Sub EnsureDataFolder(ByVal folder As String, ByVal copyExisting As Boolean)
        'folder=new data dir (empty = use stored value), copyExisting=copy the previous dir's contents
        Dim retried As Boolean
        Dim keyName As String
        ' The previous folder is captured before any change so its contents can be copied to the
        ' new location at the end.
        Dim oldFolder As String = AppGlobals.ColorSettings.MacroFolder
        keyName = StringTable5.GetResourceId(313137)
        If folder <> "" Then
            ' A non-empty folder is stored in the registry before it is known whether it can be
            ' created.
            AppGlobals.ColorSettings.MacroFolder = folder
            'store the new value
            RegistryHelpers.SetRegistryValue(0, StringTable5.GetResourceId(87049), keyName, AppGlobals.ColorSettings.MacroFolder)
        Else
            'get the stored value
            With AppGlobals.ColorSettings
                .MacroFolder = RegistryHelpers.GetRegistryValue(0, StringTable5.GetResourceId(87049), keyName, "")
            End With
        End If
        Do
            ' The default folder is stored in the registry as soon as it is chosen.
            If AppGlobals.ColorSettings.MacroFolder = "" Then
                'default dir under the base dir
                AppGlobals.ColorSettings.MacroFolder = AppGlobals.DateText
                AppGlobals.ColorSettings.MacroFolder = AppGlobals.ColorSettings.MacroFolder & StringTable5.GetResourceId(21941) & AppGlobals.LastMessage & StringTable5.GetResourceId(313162)
                RegistryHelpers.SetRegistryValue(0, StringTable5.GetResourceId(87049), keyName, AppGlobals.ColorSettings.MacroFolder)
            End If
            Try
                'create the dir if missing
                If FileUtilities.DirectoryExists(AppGlobals.ColorSettings.MacroFolder) = False Then
                    ' Only the final directory is passed to CreateDirectory, which also creates
                    ' any missing parent folders.
                    Directory.CreateDirectory(AppGlobals.ColorSettings.MacroFolder)
                End If
            Catch ex As Exception
                MsgBox(StringTable5.GetResourceId(313177), MsgBoxStyle.Exclamation, StringTable5.GetResourceId(313409))
                ' The first failure clears the path, so the next pass uses the default under the
                ' base dir. A second failure names that folder and ends the sub.
                If retried Then
                    MsgBox(StringTable5.GetResourceId(313452) & FormattingHelpers.QuoteText(AppGlobals.ColorSettings.MacroFolder, False) & StringTable5.GetResourceId(136506), MsgBoxStyle.Exclamation, StringTable5.GetResourceId(313409))
                    AppGlobals.ColorSettings.MacroFolder = ""
                    ' On the second failure, MacroFolder is left empty and the copy step below is
                    ' skipped.
                    Exit Sub
                Else
                    retried = True
                    AppGlobals.ColorSettings.MacroFolder = ""            'clear & repeat loop
                    Continue Do
                End If
            End Try
            Exit Do
        Loop
        If copyExisting Then
            ' The comparison ignores case, so moving to the same path with different letter case
            ' copies nothing.
            If UCase(oldFolder) <> UCase(AppGlobals.ColorSettings.MacroFolder) Then
                FileUtilities.CopyDirectory(oldFolder, AppGlobals.ColorSettings.MacroFolder, True)
            End If
        End If
    End Sub

    '========================================================================================
    'sets up the work dir root & the settings file paths below it
    '========================================================================================
    Public Sub EnsureWorkFolder(ByVal folder As String, ByVal copyExisting As Boolean)
        'folder=new work dir (empty = use stored value), copyExisting=copy the previous dir's contents
        Dim retried As Boolean
        Dim keyName As String
        ' oldFolder is taken from ProjectName, the settings folder under the old work root, not
        ' the root itself. The copy at the end moves only that subfolder.
        Dim oldFolder As String = AppGlobals.ProjectName
        keyName = StringTable5.GetResourceId(313555)
        ' Same scheme as EnsureDataFolder, under a separate registry key: a given folder is stored
        ' immediately, otherwise the stored value is read.
        If folder <> "" Then
            AppGlobals.OutputPath = folder
            'store the new value
            RegistryHelpers.SetRegistryValue(0, StringTable5.GetResourceId(87049), keyName, AppGlobals.OutputPath)
        Else
            'get the stored value
            AppGlobals.OutputPath = RegistryHelpers.GetRegistryValue(0, StringTable5.GetResourceId(87049), keyName, "")
        End If
        Do
            If AppGlobals.OutputPath = "" Then
                'default: application data folder
                AppGlobals.OutputPath = GetSpecialFolderPath(26)
                If AppGlobals.OutputPath = "" Then
                    AppGlobals.OutputPath = RegistryHelpers.GetRegistryValue(5, "", StringTable5.GetResourceId(313582), "")
                    If AppGlobals.OutputPath = "" Then
                        AppGlobals.OutputPath = AppGlobals.DateText
                    End If
                End If
                TextUtilities.TrimTrailingSeparator(AppGlobals.OutputPath)
                'store the new dir name
                AppGlobals.OutputPath = AppGlobals.OutputPath & StringTable5.GetResourceId(313597) & AppGlobals.LastMessage
                RegistryHelpers.SetRegistryValue(0, StringTable5.GetResourceId(87049), keyName, AppGlobals.OutputPath)
            End If
            'set dependent dirs
            AppGlobals.InputPath = AppGlobals.OutputPath & StringTable5.GetResourceId(313610)
            AppGlobals.ProjectName = AppGlobals.OutputPath & StringTable5.GetResourceId(313621)

            Try    'now try to create the dirs if not already
                If FileUtilities.DirectoryExists(AppGlobals.InputPath) = False Then
                    Directory.CreateDirectory(AppGlobals.InputPath)
                End If
                If FileUtilities.DirectoryExists(AppGlobals.ProjectName) = False Then
                    Directory.CreateDirectory(AppGlobals.ProjectName)
                End If
            Catch ex As Exception
                MsgBox(StringTable5.GetResourceId(313640), MsgBoxStyle.Exclamation, StringTable5.GetResourceId(313409))
                ' OutputPath is cleared before the retry check, so the next pass rebuilds the
                ' default root.
                AppGlobals.OutputPath = ""
                'retry once with the default dir, then give up
                If retried Then
                    MsgBox(StringTable5.GetResourceId(313876) & AppGlobals.OutputPath & StringTable5.GetResourceId(136506), MsgBoxStyle.Exclamation, StringTable5.GetResourceId(313409))
                    ' Leaving here skips setting the settings file paths below, so SourceName,
                    ' TargetName and FilterText keep whatever values they had before the call.
                    Exit Sub
                Else
                    retried = True
                    Continue Do
                End If
            End Try
            Exit Do
        Loop
        'settings file paths
        AppGlobals.SourceName = AppGlobals.ProjectName & StringTable5.GetResourceId(21941) & Replace(AppGlobals.LastMessage, StringTable5.GetResourceId(80413), "") & StringTable5.GetResourceId(313981)
        AppGlobals.TargetName = AppGlobals.ProjectName & StringTable5.GetResourceId(21941) & Replace(AppGlobals.LastMessage, StringTable5.GetResourceId(80413), "") & StringTable5.GetResourceId(314004)
        AppGlobals.FilterText = AppGlobals.ProjectName & StringTable5.GetResourceId(21941) & Replace(AppGlobals.LastMessage, StringTable5.GetResourceId(80413), "") & StringTable5.GetResourceId(314027)

        If copyExisting Then
            ' Ignores case like EnsureDataFolder, so only a real change of location triggers the
            ' copy into the new ProjectName.
            If UCase(oldFolder) <> UCase(AppGlobals.ProjectName) Then
                FileUtilities.CopyDirectory(oldFolder, AppGlobals.ProjectName, True)
            End If
        End If

    End Sub

    '========================================================================================
    'write the current user's folder settings
    '========================================================================================
    Public Sub SaveFolderSettings()
        ' Written without escaping, under the same section and keys that InitializeAppFolders
        ' reads. A value saved here is loaded on the next start instead of the default path.
        WriteIniValue(SettingsFile.Main, StringTable5.GetResourceId(87049), StringTable5.GetResourceId(84237), AppGlobals.LanguageCode, False)
        WriteIniValue(SettingsFile.Main, StringTable5.GetResourceId(87049), StringTable5.GetResourceId(312968), AppGlobals.UserName, False)
        WriteIniValue(SettingsFile.Main, StringTable5.GetResourceId(87049), StringTable5.GetResourceId(312995), AppGlobals.ComputerName, False)
        WriteIniValue(SettingsFile.Main, StringTable5.GetResourceId(87049), StringTable5.GetResourceId(290210), AppGlobals.CultureName, False)
    End Sub

    '========================================================================================
    'convert a string containing numeric data to a number
    '========================================================================================
    Public Function ParseNumericString(ByRef text As String) As Double
        Dim p, sLen As Integer
        Dim s As Double
        Dim result As String = ""
        sLen = Len(text)
        For i As Integer = 1 To sLen
            ' Only characters with codes 48 to 57 (the digits 0 to 9) are kept. Signs, decimal
            ' points and separators are all dropped, so "-1.25 kg" yields 125.
            p = Asc(Mid(text, i, 1))
            Select Case p
                Case Is < 48
                Case Is > 57
                Case Else
                    result = result & Chr(p)
            End Select
        Next i
        sLen = Len(result)
        ' No digits, or more than 12 of them, gives 0. Twelve digits keep the value below one
        ' trillion, so CDbl is exact.
        If sLen > 0 And sLen <= 12 Then
            s = CDbl(result)
            result = ""
        Else
            s = 0
        End If
        Return s
    End Function
#End Region

End Module
End Namespace

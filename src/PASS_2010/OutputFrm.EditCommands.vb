' Routes the output form's View, Zoom, Edit, context-menu and Help clicks to the text control.
' Most handlers find the clicked item by its Name, and the zoom handler by its Text. Cut and Copy
' share state with Paste through AppGlobals.ColumnIndex and AppGlobals.FileSize. When an image is
' selected, they place an image from files under AppGlobals.InputPath on the clipboard and record
' its PNG byte length. Paste later re-inserts that image only when the flag is 1 and the clipboard
' image still has the same length; otherwise it falls back to the control's own paste.
Imports System.ComponentModel
Imports System.IO
Imports TXTextControl
Imports Charting


Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
    Inherits Form

    ''' <summary>
    ''' Several View items share this handler, so the case is chosen by comparing the sender's Name
    ''' with each item's Name; an unmatched name does nothing.
    ''' </summary>
    Private Sub ViewMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim tsp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim command As String = tsp.Name
        Dim count As Integer

        Select Case command
            Case FileMenuItem.Name
                SetLayoutSuspended()
            Case MenuViewStatusBar.Name
                ToggleButtons()
            Case ThirdMenuItem.Name
                textControl1.Focus()
                ToggleTreeView()
            Case MenuViewHorizontalRuler.Name
                ToggleStatusBar()
                textControl1.Focus()
            Case HelpMenu.Name
                SetViewMode(1)
            Case MenuViewPageLayout.Name
                SetViewMode(0)
            Case PrintMenuItem.Name
                SetPageFitState(_PageFit.Normal, True)
            Case SaveMenuItem2.Name
                textControl1.Focus()
                SetPageFitState(_PageFit.FitToWidth, True)
            Case ExitMenuItem.Name
                textControl1.Focus()
                SetPageFitState(_PageFit.FitToWindow, True)

            Case MenuItem2.Name
                textControl1.Focus()
                ' Moves to the previous page, but never below page 1: from page 3 it goes to page
                ' 2, and from page 1 it stays on page 1.
                count = textControl1.InputPosition.Page
                If count > 1 Then
                    count -= 1
                End If
                ' The caret goes to the start of the chosen page. DoEvents lets the control update
                ' before InputPosition.Location is read. The scroll point is then taken from the
                ' caret's Y less a fixed offset.
                textControl1.InputPosition = New InputPosition(count, 1, 0)
                Application.DoEvents()
                textControl1.ScrollLocation = New Point(-700, textControl1.InputPosition.Location.Y - 1200)
                Application.DoEvents()

            Case SecondMenuItem.Name
                textControl1.Focus()
                count = textControl1.InputPosition.Page
                ' Mirrors the previous-page step but clamps at the control's page count: on the
                ' last page the caret stays on that page.
                If count < textControl1.Pages Then
                    count += 1
                End If
                textControl1.InputPosition = New InputPosition(count, 1, 0)
                Application.DoEvents()
                textControl1.ScrollLocation = New Point(-700, textControl1.InputPosition.Location.Y - 1200)
                Application.DoEvents()


            Case WindowMenuItemC.Name
                NavigationTree.ExpandAll()
            Case WindowMenuItemD.Name
                NavigationTree.CollapseAll()

        End Select
    End Sub
    ''' <summary>
    ''' Each of the seven zoom items is checked only on an exact match, so a factor such as 110
    ''' leaves all of them unchecked.
    ''' </summary>
    Private Sub UpdateZoomMenuChecks(ByVal d As Object, ByVal e As EventArgs)

        MenuViewZoom25.Checked = (textControl1.ZoomFactor = 25)
        MenuViewZoom50.Checked = (textControl1.ZoomFactor = 50)
        MenuViewZoom75.Checked = (textControl1.ZoomFactor = 75)
        MenuViewZoom100.Checked = (textControl1.ZoomFactor = 100)
        MenuViewZoom125.Checked = (textControl1.ZoomFactor = 125)
        MenuViewZoom150.Checked = (textControl1.ZoomFactor = 150)
        MenuViewZoom200.Checked = (textControl1.ZoomFactor = 200)

    End Sub

    Private Sub ZoomItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim tsp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim command As String = tsp.Text

        ' The item's Text has a resource string removed before CInt turns it into the zoom value;
        ' CInt throws if the remaining text is not numeric.
        FormattingHelpers.RemoveFirst(command, StringTable5.GetResourceId(48075))

        ' The zoom chosen leaves the page-fit modes, as a zoom button's does, so a resize keeps it; the slider moves to
        ' it, as the zoom buttons step from it.
        SetPageFitState(_PageFit.Normal, False)
        UpdateZoomControls(CInt(command))
        ' The combo box shows the factor the control actually holds after the update, not the raw
        ' menu value.
        ComboBox.Text = CStr(textControl1.ZoomFactor)


    End Sub


    ''' <summary>
    ''' Runs each time the Edit menu opens, so enabled states always reflect the current selection.
    ''' The items routed to Cut and Copy both follow CanCopy.
    ''' </summary>
    Private Sub EditMenuOpening(ByVal sender As Object, ByVal e As EventArgs)
        FavoritesAddItem.Enabled = textControl1.CanUndo
        FavoritesRemoveItem.Enabled = textControl1.CanRedo
        ExportMenuItem.Enabled = textControl1.CanCopy
        ExportCsvItem.Enabled = textControl1.CanCopy
        ExportPdfItem.Enabled = textControl1.CanPaste

        ' Undo and redo captions are a resource prefix followed by the control's current action
        ' name, so they change with each edit.
        FavoritesAddItem.Text = StringTable5.GetResourceId(101716) & textControl1.UndoActionName
        FavoritesRemoveItem.Text = StringTable5.GetResourceId(101729) & textControl1.RedoActionName

        ' The item routed to ExportPageImage, and its separator, are shown only while the control
        ' reports a current image.
        If textControl1.Images.GetItem() IsNot Nothing Then
            ClickMenuItem7.Visible = True
            Separator7.Visible = True
        Else
            ClickMenuItem7.Visible = False
            Separator7.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Keeps the context menu's states and captions in step with the Edit menu, using the same
    ''' rules; the CancelEventArgs is left untouched, so the menu always opens.
    ''' </summary>
    Private Sub ContextMenuOpening(ByVal sender As Object, ByVal e As CancelEventArgs)
        ClickMenuItem8.Enabled = textControl1.CanUndo
        ClickMenuItem9.Enabled = textControl1.CanRedo
        ContextMenuEditCut.Enabled = textControl1.CanCopy
        ContextMenuEditCopy.Enabled = textControl1.CanCopy
        ContextMenuEditPaste.Enabled = textControl1.CanPaste

        ClickMenuItem8.Text = StringTable5.GetResourceId(101716) & textControl1.UndoActionName
        ClickMenuItem9.Text = StringTable5.GetResourceId(101729) & textControl1.RedoActionName

        If textControl1.Images.GetItem() IsNot Nothing Then
            HelpMenuItem.Visible = True
            Separator8.Visible = True
        Else
            HelpMenuItem.Visible = False
            Separator8.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Each case pairs a main-menu item with its context-menu counterpart, so both menus run the
    ''' same action.
    ''' </summary>
    Private Sub EditMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim tsp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim command As String = tsp.Name


        Select Case command

            Case FavoritesAddItem.Name, ClickMenuItem8.Name
                Undo()
            Case FavoritesRemoveItem.Name, ClickMenuItem9.Name
                Redo()
            Case ClickMenuItem7.Name, HelpMenuItem.Name
                ExportPageImage()
            Case ExportMenuItem.Name, ContextMenuEditCut.Name
                Cut()
            Case ExportCsvItem.Name, ContextMenuEditCopy.Name
                Copy()
            Case ExportPdfItem.Name, ContextMenuEditPaste.Name
                Paste()
            Case ClickMenuItem5.Name, ClickMenuItem10.Name
                Font()
            Case Menu_Edit_Delete.Name, ClickMenuItem11.Name
                textControl1.Clear()
            Case PrintPreviewItem.Name, ClickMenuItem12.Name
                textControl1.SelectAll()
            Case FourthMenuItem.Name, ClickMenuItem13.Name
                WritePageBreak()
            Case ViewMenuItem.Name, ClickMenuItem14.Name
                Find()
            Case ViewZoomItem.Name, ClickMenuItem15.Name
                textControl1.Replace()

        End Select

    End Sub


    Public Sub Cut()
        Dim imageObject As TXTextControl.Image
        imageObject = textControl1.Images.GetItem()

        ' With no image selected, the flag is cleared so a later Paste uses the control's plain
        ' paste instead of re-inserting a stored image.
        If imageObject Is Nothing Then
            AppGlobals.ColumnIndex = 0

            textControl1.Cut()

            Return
        End If

        ' For a selected image, the image's export properties are set, the document is saved under
        ' AppGlobals.InputPath, and a file from that folder is loaded onto the clipboard.
        imageObject.ExportFileName = AppGlobals.InputPath & StringTable5.GetResourceId(101742)
        imageObject.ExportFilterIndex = 3
        imageObject.SaveMode = CType(2, ImageSaveMode)

        textControl1.Save((AppGlobals.InputPath & StringTable5.GetResourceId(101765)), CType(8, StreamType))
        Using s As New FileStream(AppGlobals.InputPath & StringTable5.GetResourceId(101794), FileMode.Open)
            Clipboard.SetImage(System.Drawing.Image.FromStream(s))
        End Using

        ' The clipboard image is re-encoded as PNG only to measure its byte length. Paste compares
        ' that length with the clipboard's content to check it is still this image.
        Dim objImage As System.Drawing.Image
        Dim objMemory As MemoryStream = New MemoryStream
        Dim lSize As Long
        objImage = System.Windows.Forms.Clipboard.GetImage
        objImage.Save(objMemory, System.Drawing.Imaging.ImageFormat.Png)
        lSize = objMemory.Length
        objMemory.Close()
        objImage.Dispose()

        AppGlobals.FileSize = lSize
        ' Flag 1 tells Paste that the clipboard was filled from an image by Cut or Copy.
        AppGlobals.ColumnIndex = 1

        ' Removing the image only after the clipboard is filled is what makes this a cut rather
        ' than a copy.
        textControl1.Images.Remove(imageObject)


    End Sub
    Public Sub Copy()
        Dim imageObject As TXTextControl.Image
        imageObject = textControl1.Images.GetItem()

        If imageObject Is Nothing Then
            AppGlobals.ColumnIndex = 0

            textControl1.Copy()

            Return
        End If

        imageObject.ExportFileName = AppGlobals.InputPath & StringTable5.GetResourceId(101742)
        imageObject.ExportFilterIndex = 3
        imageObject.SaveMode = CType(2, ImageSaveMode)

        textControl1.Save((AppGlobals.InputPath & StringTable5.GetResourceId(101765)), CType(8, StreamType))
        Using s As New FileStream(AppGlobals.InputPath & StringTable5.GetResourceId(101794), FileMode.Open)
            Clipboard.SetImage(System.Drawing.Image.FromStream(s))
        End Using

        Dim objImage As System.Drawing.Image
        Dim objMemory As MemoryStream = New MemoryStream
        Dim lSize As Long
        objImage = System.Windows.Forms.Clipboard.GetImage
        objImage.Save(objMemory, System.Drawing.Imaging.ImageFormat.Png)
        lSize = objMemory.Length
        objMemory.Close()
        objImage.Dispose()

        AppGlobals.FileSize = lSize
        AppGlobals.ColumnIndex = 1
        ' Unlike Cut, the image stays in the document, so its SaveMode is set back to the value
        ' Paste also gives new images.
        imageObject.SaveMode = CType(1, ImageSaveMode)
    End Sub
    Public Sub Paste()
        ' Only flag 1 takes the image path; any other value goes straight to the control's paste.
        Select Case AppGlobals.ColumnIndex
            Case 1
                If System.Windows.Forms.Clipboard.ContainsImage Then

                    Dim objImage As System.Drawing.Image
                    Dim objMemory As MemoryStream = New MemoryStream
                    Dim lSize As Long
                    objImage = System.Windows.Forms.Clipboard.GetImage
                    objImage.Save(objMemory, System.Drawing.Imaging.ImageFormat.Png)
                    lSize = objMemory.Length
                    objMemory.Close()
                    objImage.Dispose()

                    ' A matching length is taken as the same image. For example, if Copy stored
                    ' 48,213 and the user has since copied a screenshot whose PNG is 90,000 bytes,
                    ' the lengths differ. The flag is then cleared and the control pastes the new
                    ' content itself.
                    If lSize = AppGlobals.FileSize Then
                        ' The image is rebuilt from the file in InputPath, not from the clipboard,
                        ' and is inserted at 25 percent scaling on both axes.
                        Dim ImageObject As New TXTextControl.Image
                        ImageObject.FilterIndex = 0
                        ImageObject.FileName = AppGlobals.InputPath & StringTable5.GetResourceId(101794)
                        ImageObject.VerticalScaling = 25
                        ImageObject.HorizontalScaling = 25
                        ImageObject.SaveMode = CType(1, ImageSaveMode)

                        textControl1.Images.Add(ImageObject, -1)
                    Else
                        AppGlobals.ColumnIndex = 0
                        textControl1.Paste()
                    End If
                Else
                    AppGlobals.ColumnIndex = 0
                    textControl1.Paste()
                End If
            Case Else
                textControl1.Paste()
        End Select


    End Sub
    Public Sub Undo()
        textControl1.Undo()
    End Sub
    Public Sub Redo()
        textControl1.Redo()
    End Sub
    Public Sub Find()
        textControl1.Find()
    End Sub
    Public Sub Font()
        Dim result As DialogResult = textControl1.FontDialog()
    End Sub


    Private Sub HelpMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)


        ' Pending messages are processed before the help action starts, so the menu finishes
        ' closing first.
        Application.DoEvents()


        Dim tsp As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim command As String = tsp.Name


        Dim document As String

        ' One item passes its resource string to LabelFormatter.ApplyLabelTemplate. The other
        ' opens its resource path through ShellHelper with window style 0. Any other sender does
        ' nothing.
        Select Case command
            Case Menu_Help_OutputHelp.Name
                document = StringTable5.GetResourceId(101851)
                LabelFormatter.ApplyLabelTemplate(document, 0)
            Case Menu_Help_ViewPDF_Output.Name
                Dim windowStyle As Integer = 0
                document = StringTable5.GetResourceId(101868)
                ShellHelper.OpenPath(windowStyle, document)
        End Select

    End Sub
End Class
End Namespace

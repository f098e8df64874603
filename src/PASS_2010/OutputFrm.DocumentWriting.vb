' Writes lines, page breaks, headers and page-number fields into a TX Text Control document and
' keeps a navigation tree and a page label in step with the caret and scroll position. Lines whose
' trimmed text contains a marker string get a document target, which InputPositionEvents later
' maps back to a tree node to highlight. PreviousNode holds the highlighted node between calls so
' the next call can clear it. CheckTargetChanged compares target names with a saved copy, and
' ExportPageImage writes an image to a numbered file whose slot is tracked in
' AppGlobals.FlagTable.
Option Strict Off
Option Explicit On
Imports RENLEVO1
Imports System.IO
Imports TXTextControl
Imports Charting
Namespace PASS_2010
Partial Public NotInheritable Class OutputFrm
	Inherits System.Windows.Forms.Form
#Region "Coding"
    Public Sub InputPositionEvents()
		' Nothing happens while ProcNotRunning is False or while the tree has no nodes.
		If ProcNotRunning = False Then Exit Sub
        If (NavigationTree.Nodes.Count <= 0) Then Exit Sub
        Dim cursorPosition As Integer = textControl1.InputPosition.TextPosition
		Dim strText2, strText1 As String
        Dim TempPosition As Integer
        ' Lines(Lines.Count) is treated as the last line; otherwise TempPosition becomes the end
        ' of the first line ending after the caret. With lines ending at 10 and 18 and the caret
        ' at 12, TempPosition is 18. If no line qualifies it stays 0.
        If cursorPosition = textControl1.Lines(textControl1.Lines.Count).Start + textControl1.Lines(textControl1.Lines.Count).Length - 1 Then
            TempPosition = textControl1.Lines(textControl1.Lines.Count).Start + textControl1.Lines(textControl1.Lines.Count).Length - 1
        Else
            Dim lnTextLine As Line
            For Each lnTextLine In textControl1.Lines
                If (lnTextLine.Start + lnTextLine.Length - 1) > textControl1.InputPosition.TextPosition Then
                    TempPosition = lnTextLine.Start + lnTextLine.Length - 1
                    Exit For
                End If
            Next lnTextLine
        End If
        ' Looking for the target that is at the point
		' "Before" means the target that we already passed
		Dim targetCounter As Integer
		Dim localDocTarget, foundTarget As TXTextControl.DocumentTarget
		targetCounter = 0
		Dim OldBackColor As System.Drawing.Color = NodeBackColor
		Dim NewBackColor As System.Drawing.Color = Color.White
		' Takes the last target, in enumeration order, whose Start is at or before TempPosition,
		' or the first target when even that one starts later. With targets at 5, 20 and 40:
		' TempPosition 18 gives 5, and TempPosition 3 gives 5 because the counter is still 0.
		For Each localDocTarget In textControl1.DocumentTargets
			If TempPosition < localDocTarget.Start Then
				If targetCounter = 0 Then
					foundTarget = localDocTarget
				End If
				Exit For
			Else
				foundTarget = localDocTarget
			End If
			targetCounter = targetCounter + 1
		Next localDocTarget

        ' An empty target collection leaves foundTarget unset, so the tree is left untouched.
        If foundTarget Is Nothing Then Exit Sub

        '@@## Code added here to highlight the current target ##@@
        Dim ar1() As TreeNode = NavigationTree.Nodes.Find(foundTarget.TargetName, True)
        ' The second character (none in a name of one) picks the level. When it is not 2 and no
        ' node has the exact name, the first character is swapped between two prefixes and the
        ' search repeated.
        If Val(Mid(foundTarget.TargetName, 2, 1)) <> 2 AndAlso ar1.Length = 0 Then
            ' xt2 keeps everything after the first character, so only that character changes for
            ' the second search.
            Dim xt As String = foundTarget.TargetName
            Dim xt1 As String = Microsoft.VisualBasic.Left(xt, 1)
            Dim xt2 As String = Microsoft.VisualBasic.Right(xt, xt.Length - 1)
            If xt1 <> StringTable5.GetResourceId(1949) Then
                xt1 = StringTable5.GetResourceId(1949)
            Else
                xt1 = StringTable5.GetResourceId(20285)
            End If
            xt = xt1 & xt2
            ar1 = NavigationTree.Nodes.Find(xt, True)
        End If

        ' With no matching node the earlier highlight is left in place.
        If ar1.Length = 0 Then Exit Sub
        '@@------ Resetting the Previous Node's BachColor ------=

        If Not PreviousNode Is Nothing Then
            ' The old node goes back to white, while the new one gets NodeBackColor, read once at
            ' the top.
            PreviousNode.BackColor = NewBackColor
        End If
        '@======================================================@
        '@@===== Highlighting those nodes which are expanded ===@@
        Dim nd As TreeNode
        ' Only a node whose Tag equals the target's start position is used. A collapsed parent is
        ' highlighted instead of its hidden child, and the highlighted node is stored in
        ' PreviousNode for the next reset.
        For Each nd In ar1
            If nd.Tag = foundTarget.Start Then
                If Val(Mid(nd.Name, 2, 1)) = 1 Then  ' To check that node is tree node or results node
                    nd.BackColor = OldBackColor
                    PreviousNode = nd
                    Exit For
                ElseIf nd.Parent.IsExpanded Then
                    nd.BackColor = OldBackColor
                    PreviousNode = nd
                    Exit For
                Else
                    nd.Parent.BackColor = OldBackColor
                    PreviousNode = nd.Parent
                    Exit For
                End If
            End If
        Next nd
        '===========================================================
        '*@@====== Checking for the visibility of the node =======@@
        If Not PreviousNode Is Nothing Then
            ' EnsureVisible scrolls or expands the tree only when the node is off screen.
            If PreviousNode.IsVisible Then
                Exit Sub
            Else
                PreviousNode.EnsureVisible()
            End If
        End If
        '=========================================================
    End Sub
    Public Sub VerticalScrollEvents()
		Dim dblTemp As Double
        Dim currentPage As Integer
        Dim ImageSpacing As Integer = 567
		Select Case textControl1.ViewMode
			Case TXTextControl.ViewMode.PageView
				' Each page is taken to span PageSize.Height times 14.4 plus 567 units of vertical
				' scroll offset.
				dblTemp = textControl1.ScrollLocation.Y / (textControl1.PageSize.Height * 14.4 + ImageSpacing)
				' The page is the one the offset lies in, so 1.22 and 1.6 both show page 2. The
				' result is then clamped to 1 through Pages.
				currentPage = CInt(Int(dblTemp + 1))
				If (currentPage < 1) Then currentPage = 1
                If (currentPage > textControl1.Pages) Then currentPage = textControl1.Pages
				Label.Text = StringTable5.GetResourceId(101130) & currentPage & StringTable5.GetResourceId(101143) & textControl1.Pages
			' Outside page view no page number is computed; a fixed resource text is shown.
			Case Else
				Label.Text = StringTable5.GetResourceId(102292)
		End Select
    End Sub
    Private Sub ExportPageImage()
		Dim AllReadyExtracted As Boolean
        ' The slot number makes the export file names unique and indexes FlagTable.
        Dim offset As Integer = FindFreeSlot()
        Dim currentImage As TXTextControl.Image = textControl1.Images.GetItem()
        currentImage.ExportFileName = AppGlobals.InputPath & StringTable5.GetResourceId(102323) & offset & StringTable5.GetResourceId(7032)
        currentImage.ExportFilterIndex = 3
        ' With SaveAsFileReference, the document save below writes the image to ExportFileName
        ' rather than embedding it.
        currentImage.SaveMode = ImageSaveMode.SaveAsFileReference
        Dim midForm As New BigPicFrm
        midForm.Show()
        textControl1.Save(AppGlobals.InputPath & StringTable5.GetResourceId(102348), StreamType.RichTextFormat)

        Dim LocalDocImageName As String = AppGlobals.InputPath & StringTable5.GetResourceId(6979) & offset & StringTable5.GetResourceId(7032)
        Dim OutputFileName As String = AppGlobals.InputPath & StringTable5.GetResourceId(6979) & offset & StringTable5.GetResourceId(7041)
        ' The flag set by this call decides whether the extracted file is shown or an information
        ' message is given.
        _embedderHelper.ExtractEmf(LocalDocImageName, OutputFileName, AllReadyExtracted)
        If AllReadyExtracted = True Then
            Dim sm3 As New FileStream(AppGlobals.InputPath & StringTable5.GetResourceId(6979) & offset & StringTable5.GetResourceId(7041), FileMode.Open)
            midForm.PictureBox1.BackgroundImage = System.Drawing.Image.FromStream(sm3)
            sm3.Close()
            midForm.PictureBox1.Tag = offset
            midForm.HeightandWidth()
            ' Marks the slot used so later exports get a new number from FindFreeSlot.
            AppGlobals.FlagTable(offset) = True
        Else
            midForm.Close()
            MsgBox(StringTable5.GetResourceId(102371), MsgBoxStyle.Information)
        End If
        ' Restores embedding so later saves store the image data inside the document again.
        currentImage.SaveMode = ImageSaveMode.SaveAsData
    End Sub
    ''' <summary>
    ''' Returns the first index from 1 whose FlagTable entry is False: with 1 and 2 set and 3 clear
    ''' it returns 3. If 1 through 1000 are all set it stops at 1001.
    ''' </summary>
    Private Function FindFreeSlot() As Integer
		Dim offset As Integer
		offset = 1
		While AppGlobals.FlagTable(offset)
			offset = offset + 1
			If offset > 1000 Then Exit While
		End While
        FindFreeSlot = offset
    End Function
	Public Function CheckTargetChanged() As Boolean
		Dim Temp As Boolean
		Dim counter As Integer
		Dim doctarget As TXTextControl.DocumentTarget
		counter = 0
		' With no targets this creates an empty array, so an empty list can still be compared.
		ReDim CurrentTargets(textControl1.DocumentTargets.Count - 1)
		For Each doctarget In textControl1.DocumentTargets

			CurrentTargets(counter) = doctarget.TargetName
			counter = counter + 1
		Next doctarget
		' The first call always reports a change because there is no saved list yet.
		If PreviousTargets Is Nothing Then
            Temp = True
        Else
			Temp = False
			If CurrentTargets.Length <> PreviousTargets.Length Then
				Temp = True
			Else
				' Lengths are already equal here, so comparing names position by position catches
				' any rename or reordering.
				For counter = 0 To textControl1.DocumentTargets.Count - 1
					If CurrentTargets(counter) <> PreviousTargets(counter) Then
						Temp = True
						Exit For
					End If
				Next counter
			End If
		End If
		If Temp = True Then
			ReDim PreviousTargets(textControl1.DocumentTargets.Count - 1)
			' A clone is stored so later refills of CurrentTargets cannot alter the saved list.
			PreviousTargets = CType(CurrentTargets.Clone(), String())
		End If
		CheckTargetChanged = Temp
	End Function
	''' <summary>
	''' Writes the text in black and not bold. When the trimmed text contains the marker, a target
	''' is added whose name is the text plus the current time, and whose Name is the bare text.
	''' </summary>
	Public Sub WriteNewLine(ByVal NumTexts As Long, ByVal LineText As String)
        Dim img As New TXTextControl.Image
        Dim dt As DateTime = DateTime.Now
        Dim cursorPosition As Integer
        Me.textControl1.Selection.Bold = False
        Me.textControl1.Selection.ForeColor = Color.Black
        Me.textControl1.Selection.Text = LineText
        Dim str As String = LineText.Trim
        Dim ReturnVal As Integer = InStr(str, StringTable5.GetResourceId(102535))
        ' False converts to 0, so this exits whenever InStr finds no match.
        If ReturnVal <= False Then Exit Sub
        Dim doctarget As New TXTextControl.DocumentTarget(str & CStr(dt))
        doctarget.Name = str
        doctarget.ID = 2
        cursorPosition = textControl1.InputPosition.TextPosition
        ' Moving the caret back one character places the target inside the text just written. The
        ' caret is then restored so writing continues after it.
        Me.textControl1.InputPosition = New InputPosition(cursorPosition - 1)
        Dim Added As Boolean = Me.textControl1.DocumentTargets.Add(doctarget)
        Me.textControl1.InputPosition = New InputPosition(cursorPosition)
    End Sub
    Public Sub WritePageBreak()
        Me.textControl1.Selection.Text = StringTable5.GetResourceId(101395)
    End Sub
    ''' <summary>
    ''' Same target logic as WriteNewLine, but the text takes the given colour and bold setting.
    ''' </summary>
    Public Sub WriteNewLineColor(ByVal NumTexts As Long, ByVal LineText As String, ByVal Color1 As System.Drawing.Color, ByVal Bold1 As Boolean)
		'@@====== Setting the Terget that is pressent at First ======@@
		Dim dt As DateTime = DateTime.Now
        Dim cursorPosition As Integer
        Me.textControl1.Selection.Bold = Bold1
		Me.textControl1.Selection.ForeColor = Color1
		Me.textControl1.Selection.Text = LineText

        '#### Code added to create Target while loading the text ###
        Dim str As String = LineText.Trim
        Dim ReturnVal As Integer = InStr(str, StringTable5.GetResourceId(102535))
        If ReturnVal <= False Then Exit Sub
        Dim doctarget As New TXTextControl.DocumentTarget(str & CStr(dt))
        doctarget.Name = str
        doctarget.ID = 2
        cursorPosition = textControl1.InputPosition.TextPosition
        ' Setting back to the actual cursor position
        Me.textControl1.InputPosition = New InputPosition(cursorPosition - 1)
        'Adding the targets to the text
        Dim Added As Boolean = Me.textControl1.DocumentTargets.Add(doctarget)
        Me.textControl1.InputPosition = New InputPosition(cursorPosition)
    End Sub
	Public Sub WriteHeader(ByVal HeaderText1 As String, ByVal bold As Boolean, ByVal location As Integer)
		Dim OriginalLocation As Object
        ' Adds a header section and replaces its selection with the text plus a fixed suffix.
        Dim Return1 As Boolean = Me.textControl1.HeadersAndFooters.Add(HeaderFooterType.Header)
        Me.textControl1.HeadersAndFooters.GetItem(HeaderFooterType.Header).Selection.Text = HeaderText1 & StringTable5.GetResourceId(102634)
    End Sub
    Public Sub WriteHeaderPage()
        Dim Return1 As Boolean
        Return1 = Me.textControl1.HeadersAndFooters.Add(HeaderFooterType.Header)
        Dim pagenumber As New TXTextControl.PageNumberField

        ' The format is set by numeric value and numbering starts at 1 on the first page.
        pagenumber.NumberFormat = CType(6, TXTextControl.NumberFormat)
        pagenumber.StartNumber = 1
        ' The label text goes in first, and the page-number field is then added to the same
        ' header.
        Me.textControl1.HeadersAndFooters.GetItem(HeaderFooterType.Header).Selection.Text = StringTable5.GetResourceId(101130)
        Return1 = Me.textControl1.HeadersAndFooters.GetItem(HeaderFooterType.Header).PageNumberFields.Add(pagenumber)
    End Sub

    Public Enum _PageFit As Integer
        Normal = 0
        FitToWidth = 1
        FitToWindow = 2
    End Enum

    Public Enum _PageView As Integer
        PageLayout = 0
        Continuous = 1
    End Enum

#End Region
End Class
End Namespace

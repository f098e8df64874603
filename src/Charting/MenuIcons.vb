' Attaches click handlers and scaled icons to tool-strip menu items. WireClickHandlers walks a
' menu tree depth-first and binds each leaf menu item to the MenuCommands handler chosen by the
' action; for OptionThree it also sets the leaf's icon from its name through SetIconFromName. The
' icon helpers resize through ScreenLayoutHelper.ResizeImage, and the region-based ones take their
' image from AppGlobals.RegionRecords at a scale of 0.12.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace Charting
Module MenuIcons
    Public Enum MenuAction As Integer
        None = 0
        OptionOne = 1
        OptionTwo = 2
        OptionThree = 3
        OptionFour = 4
        OptionFive = 5
        OptionSix = 6
        OptionSeven = 7
        OptionEight = 8
        OptionNine = 9
    End Enum

    ''' <summary>
    ''' Items that are not ToolStripMenuItem, such as separators, are ignored entirely. Menu items
    ''' with children get no handler themselves, but their children are visited with the same
    ''' action. Actions other than OptionThree to OptionSix bind nothing but still recurse, so every
    ''' leaf below the item is reached.
    ''' </summary>
    Public Sub WireClickHandlers(ByRef item As System.Windows.Forms.ToolStripItem, ByVal action As MenuAction)
        Dim menuItem As System.Windows.Forms.ToolStripMenuItem = TryCast(item, System.Windows.Forms.ToolStripMenuItem)
        Dim isLeaf = False
        Dim isMenuItem = False
        If menuItem IsNot Nothing Then
            isMenuItem = True
            If CType(item, ToolStripMenuItem).DropDownItems.Count = 0 Then isLeaf = True
        End If
        If isLeaf Then
            Select Case action
                Case MenuAction.OptionThree
                    SetIconFromName(item)
                    AddHandler item.Click, AddressOf MenuCommands.NamedMenuItemClicked

                Case MenuAction.OptionFour
                    AddHandler item.Click, AddressOf MenuCommands.ToolsMenuClicked

                Case MenuAction.OptionFive
                    AddHandler item.Click, AddressOf MenuCommands.WindowMenuItemClicked

                Case MenuAction.OptionSix
                    AddHandler item.Click, AddressOf MenuCommands.HelpMenuClicked

            End Select
        End If
        If isMenuItem Then
            For Each childItem As ToolStripItem In CType(item, ToolStripMenuItem).DropDownItems
                WireClickHandlers(childItem, action)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits the item's name on the characters from the string resource, and reads the third piece
    ''' as an index into AppGlobals.RegionRecords. A name that yields only one piece, or a region
    ''' with no icon, leaves the item's image unchanged.
    ''' </summary>
    Public Sub SetIconFromName(ByRef item As System.Windows.Forms.ToolStripItem)
        Dim itemName = item.Name
        Dim parts() As String
        ReDim parts(0)
        Dim partCount As Integer
        partCount = TextUtilities.SplitByAnyChar(itemName, StringTable5.GetResourceId(314102), parts)

        If partCount > 1 Then
            If Not AppGlobals.RegionRecords(CInt(parts(2))).Icon Is Nothing Then
                With item
                    .Image = ScreenLayoutHelper.ResizeImage(AppGlobals.RegionRecords(CInt(parts(2))).Icon, 0.12, False)
                    ' Turning off scaling keeps the resized image at its own size instead of
                    ' letting the strip stretch it.
                    .ImageScaling = ToolStripItemImageScaling.None
                End With
            End If
        End If
    End Sub

    Public Sub SetIconByIndex(ByRef item As System.Windows.Forms.ToolStripItem, ByVal index As Integer)
        With item
            .Image = ScreenLayoutHelper.ResizeImage(AppGlobals.RegionRecords(index).Icon, 0.12, False)
            .ImageScaling = ToolStripItemImageScaling.None
        End With
    End Sub

    ''' <summary>
    ''' With the default scale of 1, ResizeImage is called with a factor of 1 rather than 0.12.
    ''' </summary>
    Public Sub SetIcon(ByRef item As System.Windows.Forms.ToolStripItem, ByVal icon As System.Drawing.Image, Optional ByVal scale As Double = 1)
        With item
            .Image = ScreenLayoutHelper.ResizeImage(icon, scale, False)
            .ImageScaling = ToolStripItemImageScaling.None
        End With
    End Sub

    Public Sub ShowOutputWindow()
        AppGlobals.OutputForm.ShowOutputFrm()
    End Sub

    Public Sub ShowSecondaryOutputWindow()
        AppGlobals.ActiveOutputForm.ShowOutputFrm()
    End Sub
End Module
End Namespace

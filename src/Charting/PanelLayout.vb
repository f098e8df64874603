' Keeps three lists of record numbers in step across the application's windows and the settings
' file: favourites in IndexC, recent entries in IndexD and entered records in IndexE, each holding
' its count in slot 0. InitializeLayout, RebuildLayout and IndexVisiblePanels each use or rebuild
' one of these shared arrays. Each then passes its kind to SetPanelState for the pass form, for
' the panel form of each entered record outside a fixed set of excluded numbers, and for the
' output forms. ResetPanels walks the same windows with SetFormProperties instead.
Namespace Charting
Partial Module PanelLayout

    ''' <summary>
    ''' Kinds are passed to SetPanelState as Integer, so Zero is 0, One is 1 and Two is 2, and any
    ''' other value takes its Case Else branch like Two.
    ''' </summary>
    Enum ValueKind
        Zero
        One
        Two
    End Enum

    ' ******************************************************
    Sub InitializeLayout()
        ' Description: Show default Gefahr Sheet and update Structure information 
        ' **************************************************************************
        Dim GefahrSheet As Integer = ValueKind.Zero
        Dim sList As String
        Dim i As Integer
        ' GefahrSheet holds 0, the Zero kind. The pass form is read into an Object variable,
        ' refreshed by SetPanelState and then stored back with SetPassForm as a PassFrm.
        Dim formSet As MyServices.FormCollection = MyServices.Forms
        Dim passForm As Object = formSet.GetPassForm()
        Call SetPanelState(GefahrSheet, passForm, False)
        Call formSet.SetPassForm(CType(passForm, PASS_2010.PassFrm))
        ' Panel forms are refreshed only for records with a nonzero Entered flag, and never for
        ' the record numbers listed in the condition.
        For i = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(i).Entered <> 0 Then
                If i <> 72 And i <> 75 And i <> 137 And i <> 138 And i <> 144 And i <> 72 And i <> 305 Then
                    Call SetPanelState(ValueKind.Zero, AppGlobals.PanelForms(i), False)
                End If
            End If
        Next i
        Call SetPanelState(ValueKind.Zero, AppGlobals.ActiveOutputForm, False)
        Call SetPanelState(ValueKind.Zero, AppGlobals.OutputForm, False)
        ' Output form slots 1 to FileIndex may be Nothing, and those are skipped.
        For i = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(i) Is Nothing Then
                Call SetPanelState(ValueKind.Zero, AppGlobals.OutputForms(i), False)
            End If
        Next i
        ' The saved value starts with the count and appends each entry after the separator string.
        ' For example, IndexC = {2, 15, 40} saves 2, separator, 15, separator, 40.
        sList = AppGlobals.IndexC(0)
        For i = 1 To AppGlobals.IndexC(0)
            sList = sList & ResourceStrings.GetString(268574) & AppGlobals.IndexC(i)
        Next i
        Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, ResourceStrings.GetString(320984), ResourceStrings.GetString(321005), sList, True)
        ' When the first 19 characters of Label19 on the pass form match the resource string, its
        ' list box is also refilled from node 30.
        If Left(MyServices.Forms.GetPassForm().Label19.Text, 19) = ResourceStrings.GetString(143090) Then
            Call MyServices.Forms.GetPassForm().FillListBoxfromNode(30)
        End If

    End Sub

    ''' <summary>
    ''' Moves iOutList to the front of IndexD, which holds at most 8 entries, so the array needs an
    ''' upper bound of at least 8. It then refreshes every window's recent list and saves the list.
    ''' </summary>
    Sub RebuildLayout(ByVal iOutList As Integer)

        Dim delete As Integer
        Dim i, ll As Integer
        ' A match at position i is removed by shifting the later entries left. The count stays the
        ' same because the entry is put back at the front below.
        For i = 1 To AppGlobals.IndexD(0)
            If AppGlobals.IndexD(i) = iOutList Then
                delete = 1
                For ll = i To AppGlobals.IndexD(0) - 1
                    AppGlobals.IndexD(ll) = AppGlobals.IndexD(ll + 1)
                Next ll
                Exit For
            End If
        Next i
        ' A new entry raises the count by one, up to 8. At 8, the last entry drops off during the
        ' right shift below.
        If delete = 0 Then
            AppGlobals.IndexD(0) = CInt(SpecialFunctions.Minimum(AppGlobals.IndexD(0) + 1, 8.0))
        End If
        ' The shift runs from the top down so each entry is copied before it is overwritten. For
        ' example, {3, 10, 20, 30} with iOutList 20 becomes {3, 10, 30, 30} after removal, then
        ' {3, 10, 10, 30} after this shift, then {3, 20, 10, 30} once slot 1 is set.
        For i = AppGlobals.IndexD(0) To 2 Step -1
            AppGlobals.IndexD(i) = AppGlobals.IndexD(i - 1)
        Next i
        AppGlobals.IndexD(1) = iOutList
        Dim formSet As MyServices.FormCollection = MyServices.Forms
        Dim passForm As Object = formSet.GetPassForm()
        Call SetPanelState(ValueKind.One, passForm, False)
        Call formSet.SetPassForm(CType(passForm, PASS_2010.PassFrm))
        For i = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(i).Entered <> 0 Then
                If i <> 72 And i <> 75 And i <> 137 And i <> 138 And i <> 144 And i <> 72 And i <> 305 Then
                    Call SetPanelState(ValueKind.One, AppGlobals.PanelForms(i), False)
                End If
            End If
        Next i
        Call SetPanelState(ValueKind.One, AppGlobals.ActiveOutputForm, False)
        Call SetPanelState(ValueKind.One, AppGlobals.OutputForm, False)
        For i = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(i) Is Nothing Then
                Call SetPanelState(ValueKind.One, AppGlobals.OutputForms(i), False)
            End If
        Next i


        ' The count is saved first, then each entry under the key name with its position 1 to
        ' count appended.
        Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, ResourceStrings.GetString(321020), ResourceStrings.GetString(321041), CStr(AppGlobals.IndexD(0)), True)
        For i = 1 To AppGlobals.IndexD(0)
            Call ScreenLayoutHelper.WriteIniValue(ScreenLayoutHelper.SettingsFile.Main, ResourceStrings.GetString(321020), ResourceStrings.GetString(321068) & CStr(i), CStr(AppGlobals.IndexD(i)), True)
        Next i

    End Sub

    Sub IndexVisiblePanels()
        ' ReDim discards the previous contents and leaves slots 0 to 20, so at most 20 records may
        ' have Entered equal to 1.
        ReDim AppGlobals.IndexE(20)
        Dim snr As Integer = 0
        Dim i As Integer
        For i = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(i).Entered = 1 Then
                snr = snr + 1
                AppGlobals.IndexE(snr) = i
            End If
        Next i
        AppGlobals.IndexE(0) = snr
        Dim formSet As MyServices.FormCollection = MyServices.Forms
        Dim passForm As Object = formSet.GetPassForm()
        Call SetPanelState(ValueKind.Two, passForm, False)
        Call formSet.SetPassForm(CType(passForm, PASS_2010.PassFrm))
        ' This loop tests Entered <> 0, which is wider than the = 1 used to build IndexE, so forms
        ' of records with other nonzero values still get their list refreshed.
        For i = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(i).Entered <> 0 Then
                If i <> 72 And i <> 137 And i <> 138 And i <> 144 And i <> 305 And i <> 75 Then
                    Call SetPanelState(ValueKind.Two, AppGlobals.PanelForms(i), False)
                End If
            End If
        Next i
        Call SetPanelState(ValueKind.Two, AppGlobals.ActiveOutputForm, False)
        Call SetPanelState(ValueKind.Two, AppGlobals.OutputForm, False)
        For i = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(i) Is Nothing Then
                Call SetPanelState(ValueKind.Two, AppGlobals.OutputForms(i), False)
            End If
        Next i
    End Sub


    Sub ResetPanels()
        '*******************************************************************
        ' FormLayoutGefahr
        ' *******************************************************************
        Dim i As Integer
        Dim formSet As MyServices.FormCollection = MyServices.Forms
        Dim passForm As Object = formSet.GetPassForm()
        Call SetFormProperties(passForm)
        Call formSet.SetPassForm(CType(passForm, PASS_2010.PassFrm))
        For i = 1 To AppGlobals.MaxRecords
            If AppGlobals.RegionRecords(i).Entered <> 0 Then
                If i <> 138 And i <> 144 And i <> 72 And i <> 137 And i <> 305 And i <> 75 Then
                    Call SetFormProperties(AppGlobals.PanelForms(i))
                End If
            End If
        Next i
        Call SetFormProperties(AppGlobals.ActiveOutputForm)
        Call SetFormProperties(AppGlobals.OutputForm)
        For i = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(i) Is Nothing Then
                Call SetFormProperties(AppGlobals.OutputForms(i))
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Uses late-bound CallByName calls on the form's numbered slots and on a second member. Slots
    ''' are assigned one per non-Nothing output window, starting at 4, and each takes that window's
    ''' title as its text.
    ''' </summary>
    Sub SetFormProperties(ByRef OneForm As Object)
        Dim i, ll As Integer
        Dim oneControl As Object
        ' Every slot from 4 to 8 first gets False and an empty text, so slots the loop below does
        ' not reach keep nothing from an earlier call.
        For ll = 4 To 8

            Call CallByName(CallByName(OneForm, ResourceStrings.GetString(321304), CallType.Get, ll), ResourceStrings.GetString(321323), CallType.Let, False)
            Call CallByName(CallByName(OneForm, ResourceStrings.GetString(321304), CallType.Get, ll), ResourceStrings.GetString(278100), CallType.Let, "")

        Next ll

        Call CallByName(CallByName(OneForm, ResourceStrings.GetString(98778), CallType.Get), ResourceStrings.GetString(321323), CallType.Let, False)
        ' The slot number advances only for windows that exist. With output windows at indices 1
        ' and 3, slots 4 and 5 are filled and slots 6 to 8 stay reset. The second member ends True
        ' only if at least one window was found.
        ll = 4
        For i = 1 To AppGlobals.FileIndex
            If Not AppGlobals.OutputForms(i) Is Nothing Then
                oneControl = CallByName(OneForm, ResourceStrings.GetString(321304), CallType.Get, ll)
                Call CallByName(oneControl, ResourceStrings.GetString(321323), CallType.Let, True)
                ' The window's title with an ampersand doubled, as the menu would take it for a mnemonic.
                Call CallByName(oneControl, ResourceStrings.GetString(278100), CallType.Let, Replace(AppGlobals.OutputForms(i).Text, "&", "&&"))
                oneControl = Nothing
                Call CallByName(CallByName(OneForm, ResourceStrings.GetString(98778), CallType.Get), ResourceStrings.GetString(321323), CallType.Let, True)
                ll = ll + 1
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Refills one of a window's procedure lists: the favourites (IndexC) for Zero, the recent
    ''' procedures (IndexD) for One and the open panels (IndexE) for Two. Each list holds its count
    ''' in slot 0; an item carries its record number as Tag, which WindowTagMenuClicked opens. The
    ''' window's drop-down button of that list gets the same items in the same order, as its
    ''' ButtonClicked handlers (MenuCommands.*ListSelected) read them.
    ''' </summary>
    Sub SetPanelState(ByVal kind As Integer, ByRef oneForm As Object, ByVal flag As Boolean)
        Dim ids() As Integer
        Dim menu As ContextMenuStrip
        Dim button As Controls.DropDownButtonOrange
        Dim i As Integer
        ' A Nothing form is ignored, so callers can pass ActiveOutputForm or OutputForm unchecked.
        If oneForm Is Nothing Then Exit Sub
        Select Case kind
            Case ValueKind.Zero
                ids = AppGlobals.IndexC
                ' The list and button are read late-bound from the Object form, so the form must
                ' expose members with these names.
                menu = oneForm.FavoritesList
                button = oneForm.FavoritesButton
            Case ValueKind.One
                ids = AppGlobals.IndexD
                menu = oneForm.RecentList
                button = oneForm.RecentButton
            Case Else
                ids = AppGlobals.IndexE
                menu = oneForm.CurrentsList
                button = oneForm.CurrentButton
        End Select
        If menu Is Nothing Then Exit Sub
        ' The menu is cleared and the count zeroed before ids is checked, so an unset array leaves
        ' an empty list rather than stale items.
        menu.Items.Clear()
        button.ButtonCount = 0
        If ids Is Nothing Then Exit Sub
        ' The count is capped at the array's upper bound so reads stay inside it. For example,
        ' IndexE with a count of 3 and ReDim to 20 gives 3 buttons.
        button.ButtonCount = Math.Min(ids(0), UBound(ids))
        For i = 1 To button.ButtonCount
            Dim item As ToolStripItem = menu.Items.Add(AppGlobals.RegionRecords(ids(i)).Name)
            item.Tag = ids(i)
            AddHandler item.Click, AddressOf MenuCommands.WindowTagMenuClicked
            button.DDWT.B(i).Image = AppGlobals.RegionRecords(ids(i)).Image
        Next i
        ' Width and text are set only after all items are added, so PreferredSize and the joined
        ' names cover the whole list. For example, names A and B give the text A~B.
        button.ButtonWidth = menu.PreferredSize.Width
        button.DDWT.ButtonHeightInc = 7
        button.DDWT.ButtonTextString = String.Join("~", menu.Items.Cast(Of ToolStripItem).Select(Function(m) m.Text))
    End Sub

End Module
End Namespace

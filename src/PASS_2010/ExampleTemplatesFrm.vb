' Dialog that lists the example templates for one ID number and hands back the chosen template's
' name and path. Loading reads the names from the file ExampleTemplates_<id> in the ReportTitle
' folder into a 1-based array and shows them in the list. OK, a double-click, or Enter or Space in
' the list fills _selectedTemplate and _chosenTemplatePath and closes with DialogResult OK, so
' callers should read those fields only after an OK result.
Namespace PASS_2010
Public NotInheritable Class ExampleTemplatesFrm
    Private CancelledByUser As Boolean
    Private MyFile As String
    Private TemplateIDNum As Integer
    Private NumberOfTemplates As Integer
    Private TemplateNames(0) As String

    ''' <summary>The separator between the templates folder and a template's file name.</summary>
    Private ReadOnly GCT As String = IO.Path.DirectorySeparatorChar

    Friend _chosenTemplatePath As String
    Friend _selectedTemplate As String

    Public Sub New(ByVal IdNum As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        TemplateIDNum = IdNum
        ' MyFile is both the name of the list file and the suffix added to a template name when
        ' the chosen path is built.
        MyFile = "ExampleTemplates_" & CStr(IdNum)
    End Sub

    Private Sub ExampleTemplatesFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Charting.ScreenLayoutHelper.ScaleForm(Me)
        Dim ANSIFile As String = Charting.AppGlobals.ReportTitle & GCT & MyFile
        Dim ReturnValue As Integer = 0
        Charting.FileUtilities.GetFauxCSVExample(ReturnValue, ANSIFile, MyFile, NumberOfTemplates, TemplateNames)
        ' Only entries 1 to NumberOfTemplates are copied, so list index i matches TemplateNames(i
        ' + 1).
        Charting.AppHelpers.AddItemsToListBox(TemplatesListBox, TemplateNames, 1, NumberOfTemplates)

        ' Selecting the first item gives OK a valid index; with no templates the dialog closes at
        ' once instead.
        If NumberOfTemplates > 0 Then
            TemplatesListBox.SelectedIndex = 0
        Else
            MsgBox("No Templates found - unable to continue")
            Me.Hide()
            Me.Close()
        End If
        CancelledByUser = True

    End Sub

    Private Sub ListBox_Templates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TemplatesListBox.DoubleClick
        OkButton.PerformClick()
    End Sub

    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Example: with ID 3 and the second item chosen, index 1 reads TemplateNames(2), say "B",
        ' and the path becomes ReportTitle, a separator, then "BExampleTemplates_3".
        _selectedTemplate = TemplateNames(TemplatesListBox.SelectedIndex + 1)
        Me._chosenTemplatePath = Charting.AppGlobals.ReportTitle & GCT & _selectedTemplate & MyFile

        Me.DialogResult = Windows.Forms.DialogResult.OK
        'Close the form.
        Me.Close()
    End Sub

    Private Sub Btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        'Set the Return value to Abort.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        'Close this form
        Me.Close()
    End Sub

    Private Sub ExampleTemplatesFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Charting.LabelFormatter.ApplyLabelTemplate("SEER*Stat Library/DialogBox/ExampleTemplatesFrm.htm", 0)
        Exit Sub
    End Sub

    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
    ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim returnValue As Boolean = False

        ' Enter or Space act as OK only while the list has focus, so they keep their normal effect
        ' on the buttons.
        If keyData = Keys.Return Or keyData = Keys.Space Then
            If TemplatesListBox.Focused Then
                OkButton.PerformClick()
                returnValue = True
            End If
        End If

        ' A key already handled here returns True and skips base processing.
        If Not returnValue Then
            returnValue = MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return returnValue
    End Function

End Class


End Namespace

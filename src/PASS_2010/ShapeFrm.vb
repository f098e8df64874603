' Declares the controls and working state of a Windows Forms dialog for choosing a shape and a
' symbol, built mostly from custom controls in the Global.Controls library. The pickers include
' three font combo boxes, alphabet and character-set combo boxes, a code-page spin box, a text
' box, two picture boxes for a current and a new image, and a large set of numbered buttons. Code
' elsewhere in the assembly exchanges data with the dialog through the Friend fields Symbol,
' _currentShape, _offsetX, SymbolIndex and Cancelled. The private fields below the designer region
' start at their language defaults (0, False or Nothing) unless an initializer is given, so any
' code that relies on them must set them first.
Namespace PASS_2010
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ShapeFrm
    Inherits System.Windows.Forms.Form

#Region " Component Designer generated code "

    ''' <summary>
    ''' Typed as IContainer, this field can own components that are not controls, such as a ToolTip
    ''' or a ContextMenuStrip, so that disposing the container disposes them together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so any handler with a Handles clause naming a
    ''' field binds to whatever object that field holds at the time. Assigning a new control to the
    ''' field moves the handlers to it, and setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents PanelFormBack1 As Global.Controls.PanelFormBack
    Friend WithEvents PanelLabelTop1 As Global.Controls.PanelLabelTop
    Friend WithEvents PanelNC1 As Global.Controls.PanelNC
    Friend WithEvents Btn_Cancel As Global.Controls.ButtonNC
    Friend WithEvents Btn_OK As Global.Controls.ButtonNC
    ''' <summary>
    ''' This is one of three font combo boxes, with Combo_Fonts_AF and Combo_Fonts_TX. Each is a
    ''' separate field, so a handler or setting meant for all three has to name each of them.
    ''' </summary>
    Friend WithEvents Combo_Fonts_TS As Global.Controls.ComboBoxNC
    ''' <summary>
    ''' The numbered ButtonNC fields are declared out of numeric order, and their numbers do not
    ''' cover the whole run from 0 to 255; for example 184 and 185 are absent. Any mapping from a
    ''' number to one of these fields has to allow for gaps.
    ''' </summary>
    Friend WithEvents ButtonNC1 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC91 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC92 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC93 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC94 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC95 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC96 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC97 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC98 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC99 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC100 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC81 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC82 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC83 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC84 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC85 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC86 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC87 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC88 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC89 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC90 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC71 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC72 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC73 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC74 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC75 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC76 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC77 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC78 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC79 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC80 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC61 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC62 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC63 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC64 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC65 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC66 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC67 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC68 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC69 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC70 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC51 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC52 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC53 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC54 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC55 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC56 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC57 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC58 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC59 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC60 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC41 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC42 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC43 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC44 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC45 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC46 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC47 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC48 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC49 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC50 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC31 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC32 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC33 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC34 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC35 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC36 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC37 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC38 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC39 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC40 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC21 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC22 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC23 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC24 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC25 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC26 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC27 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC28 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC29 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC30 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC11 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC12 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC13 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC14 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC15 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC16 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC17 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC18 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC19 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC20 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC10 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC9 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC8 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC7 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC6 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC5 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC4 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC3 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC2 As Global.Controls.ButtonNC
    ''' <summary>
    ''' Spin_CodePage is a spin box kept apart from the integer field _codePage below. Nothing in
    ''' these declarations keeps the two in step.
    ''' </summary>
    Friend WithEvents Spin_CodePage As Global.Controls.SpinBoxNC
    ''' <summary>
    ''' Panel_Buttons is a separate field from Panel_Symbols and Panel_Inputs, so moving a button
    ''' between panels means changing the parent control, not these fields.
    ''' </summary>
    Friend WithEvents Panel_Buttons As Global.Controls.PanelNC
    Friend WithEvents ButtonNC0 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC128 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC129 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC130 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC131 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC132 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC133 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC134 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC135 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC136 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC137 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC138 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC139 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC140 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC141 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC142 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC143 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC123 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC124 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC125 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC126 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC127 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC119 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC120 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC121 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC122 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC112 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC113 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC114 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC115 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC116 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC117 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC118 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC101 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC102 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC103 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC104 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC105 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC106 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC107 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC108 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC109 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC110 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC111 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC252 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC253 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC254 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC255 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC248 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC249 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC250 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC251 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC244 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC245 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC246 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC247 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC240 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC241 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC242 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC243 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC236 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC237 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC238 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC239 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC232 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC233 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC234 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC235 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC186 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC187 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC180 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC181 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC182 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC183 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC176 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC177 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC178 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC179 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC172 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC173 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC174 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC175 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC168 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC169 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC170 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC171 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC164 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC165 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC166 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC167 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC160 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC161 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC162 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC163 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC156 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC157 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC158 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC159 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC152 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC153 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC154 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC155 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC148 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC149 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC150 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC151 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC144 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC145 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC146 As Global.Controls.ButtonNC
    Friend WithEvents ButtonNC147 As Global.Controls.ButtonNC
    ''' <summary>
    ''' PicBox_Current and PicBox_New are two independent picture boxes. Showing a before-and-after
    ''' pair means assigning each one separately.
    ''' </summary>
    Friend WithEvents PicBox_Current As Global.Controls.PictureBoxNC
    Friend WithEvents PicBox_New As Global.Controls.PictureBoxNC
    Friend WithEvents Label3 As Global.Controls.LabelNC
    Friend WithEvents Label5 As Global.Controls.LabelNC
    Friend WithEvents Label4 As Global.Controls.LabelNC
    Friend WithEvents Label1 As Global.Controls.LabelNC
    Friend WithEvents PanelBlueBorder1 As Global.Controls.PanelBlueBorder
    Friend WithEvents Combo_Alphabets As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_CharacterSet As Global.Controls.ComboBoxNC
    Friend WithEvents Label6 As Global.Controls.LabelNC
    ''' <summary>
    ''' SplitContainer1 is the only stock System.Windows.Forms container here; the other panels are
    ''' Global.Controls types. It can only be restyled through the SplitContainer API.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelBlueBorder2 As Global.Controls.PanelBlueBorder
    Friend WithEvents Panel_TabBtns As Global.Controls.PanelNC
    Friend WithEvents PageHolderPanel As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelNC4 As Global.Controls.PanelNC
    Friend WithEvents Heading_1 As Global.Controls.HeadingUnderline
    Friend WithEvents Heading_2 As Global.Controls.HeadingUnderline
    Friend WithEvents Combo_Fonts_AF As Global.Controls.ComboBoxNC
    Friend WithEvents Combo_Fonts_TX As Global.Controls.ComboBoxNC
    ''' <summary>
    ''' A single ToolTip instance can hold tip text for any number of controls, so one field serves
    ''' the whole form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' CMS1 has twelve item fields, CMS1_TMS0 through CMS1_TMS11. A ContextMenuStrip appears only
    ''' when it is assigned to a control's ContextMenuStrip property or shown explicitly.
    ''' </summary>
    Friend WithEvents CMS1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CMS1_TMS0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS1_TMS11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox_Text As Global.Controls.TextBoxNC
    Friend WithEvents Panel_Inputs As Global.Controls.PanelNC
    Friend WithEvents Panel_Symbols As Global.Controls.PanelNC
    Friend WithEvents PanelNC2 As Global.Controls.PanelNC
    Friend WithEvents PanelBlueBorder3 As Global.Controls.PanelBlueBorder
    Friend WithEvents PanelBlueBorder4 As Global.Controls.PanelBlueBorder
#End Region

    ''' <summary>
    ''' _orangeButton holds a single ButtonOrange reference and stays Nothing until it is assigned.
    ''' </summary>
    Private _orangeButton As Global.Controls.ButtonOrange
    ''' <summary>
    ''' With the value 4, ReDim Buttons(ButtonCount - 1) gives indexes 0 to 3, one per shape type.
    ''' ReDim Buttons(ButtonCount) would give five slots, because Visual Basic array bounds are
    ''' inclusive.
    ''' </summary>
    Private ButtonCount As Integer = 4 ' one button a shape type, 0 to 3
    ''' <summary>
    ''' Declared without a size, this array is Nothing until it is created or assigned. Indexing it
    ''' before then throws a NullReferenceException.
    ''' </summary>
    Private Buttons() As Global.Controls.ButtonOrange
    ''' <summary>
    ''' Friend, so code outside the form can read or clear this flag. It starts True and only OK
    ''' clears it, so Cancel or closing the dialog hands back the shape as it was.
    ''' </summary>
    Friend Cancelled As Boolean = True

    ''' <summary>
    ''' Defaults to 0 until code assigns a code page.
    ''' </summary>
    Private _codePage As Integer 'Current Code Page

    ''' <summary>
    ''' Friend access lets code in the same assembly set or read the symbol directly. Cancelled
    ''' tells that code whether the result was confirmed with OK.
    ''' </summary>
    Friend Symbol As Global.Charting.Charting2.SymbolStructure
    ''' <summary>
    ''' Like Symbol, the shape is exposed as a Friend field rather than a property, so it can be
    ''' read or replaced without any validation or change notification.
    ''' </summary>
    Friend _currentShape As Global.Charting.Charting2.ShapeStructure

    ''' <summary>
    ''' Despite the underscore prefix, _offsetX is Friend, not Private, so code outside the form can
    ''' change it. It starts at 0.
    ''' </summary>
    Friend _offsetX As Integer
    ''' <summary>
    ''' SymbolIndex starts at 0, so an index of 0 cannot be told apart from a value that was never
    ''' set.
    ''' </summary>
    Friend SymbolIndex As Integer
    ''' <summary>
    ''' _maxShapes starts at 0, so any loop bounded by it runs no times until it is assigned.
    ''' </summary>
    Private _maxShapes As Integer
    ''' <summary>
    ''' IsFillEnabled starts False, so fill is off until code turns it on.
    ''' </summary>
    Private IsFillEnabled As Boolean
    Private _buttonOffset As Integer
    ''' <summary>
    ''' _symbolButtons holds plain System.Windows.Forms.Button references. It is distinct both from
    ''' Buttons, which holds ButtonOrange, and from the designer's ButtonNC fields. It is Nothing
    ''' until assigned.
    ''' </summary>
    Private _symbolButtons() As System.Windows.Forms.Button
    ''' <summary>
    ''' _canvasSize starts at 0, so sizes computed from it are zero until it is assigned.
    ''' </summary>
    Private _canvasSize As Integer
    ''' <summary>
    ''' RefreshState and LoadState are Integers rather than Booleans, so each can track more than
    ''' two stages. Both start at 0.
    ''' </summary>
    Private RefreshState As Integer
    Private LoadState As Integer
    ''' <summary>
    ''' With ButtonCount at 4, the shape types that have a button run from 0 to 3. ShapeType starts
    ''' at 0, the first of them.
    ''' </summary>
    Private ShapeType As Integer
    ''' <summary>
    ''' IsInitialized starts False, so any code that checks it treats the form as not yet set up
    ''' until it is set True.
    ''' </summary>
    Private IsInitialized As Boolean

End Class
End Namespace

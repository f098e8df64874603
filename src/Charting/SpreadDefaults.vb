' Shared formatting defaults, two focus-indicator renderers, value-record structures and two
' custom Spread cell types live here. FormattedGeneralCellType hands its format text and Settings
' to SpreadHelpers.ParseConditionRules when it is built. When painting a number, it picks a colour
' and tries fewer decimals until the text fits the cell, using a helper fill when nothing fits.
' FormattedTextCellType shows numbers in the editor through EditFormat and returns numeric editor
' text as Double. DefaultNumberFormat should be set before any FormattedGeneralCellType is built,
' because the constructor reads it.
Namespace Charting
Module SpreadDefaults
    ''' <summary>
    ''' Applied as MaxLength by every FormattedTextCellType constructor.
    ''' </summary>
    Public Const MaxTextLength = 32767
    ''' <summary>
    ''' Read in the FormattedGeneralCellType constructor; if it is still Nothing then, the cell gets
    ''' Nothing as its NumberFormat.
    ''' </summary>
    Public DefaultNumberFormat As Globalization.NumberFormatInfo
    Public DefaultDateFormat As Globalization.DateTimeFormatInfo
    Public DefaultText As String
    Friend EnhancedFocusRenderer As New FarPoint.Win.Spread.EnhancedFocusIndicatorRenderer
    Friend SolidFocusRenderer As New FarPoint.Win.Spread.SolidFocusIndicatorRenderer(Color.LightGray, 1)
    <Serializable()> Public Structure GetValueSelectType : Implements ICloneable
        Public maxactive As Integer
        Public minactive As Integer
        Public maximum As Double
        Public minimum As Double

        ''' <summary>
        ''' All four fields are value types, so this copy matches a plain assignment; it exists to
        ''' meet ICloneable.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim gvs As New GetValueSelectType
            gvs.maxactive = maxactive
            gvs.minactive = minactive
            gvs.maximum = maximum
            gvs.minimum = minimum
            Return gvs
        End Function

    End Structure

    <Serializable()> Public Structure ValueType : Implements ICloneable
        Public Value As Object                                                              ' " " If IsMissing is false
        Public InternalType As Integer
        Public DataType As ValueKind
        Public Row As Integer
        Public VarNo As Integer
        Public IsMissing As Boolean
        Public NumMissing As Integer                                                        ' Number of values set to missing
        Public Missing() As Object                                                          ' Have any (valid) values been set missing?
        Public ValueSelect As GetValueSelectType
        Public powertrans As Integer
        Public addconstant As Double
        Public formatflag As Integer
        Public Format_Str As String

        ''' <summary>
        ''' Fields are copied one by one; Value keeps the same object reference.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Dim v As ValueType
            v.Value = Value
            v.InternalType = InternalType
            v.DataType = DataType
            v.Row = Row
            v.VarNo = VarNo
            v.IsMissing = IsMissing
            v.NumMissing = NumMissing
            ' The array gets its own copy, so replacing a slot in the clone leaves the original
            ' alone, though the objects in the slots are shared; a Nothing array stays Nothing.
            If Missing IsNot Nothing Then v.Missing = CType(Missing.Clone, Object())
            v.ValueSelect = CType(ValueSelect.Clone, GetValueSelectType)
            v.powertrans = powertrans
            v.addconstant = addconstant
            v.formatflag = formatflag
            v.Format_Str = Format_Str
            Return v
        End Function

    End Structure
    Friend NotInheritable Class FormattedGeneralCellType : Inherits FarPoint.Win.Spread.CellType.GeneralCellType
        Friend Settings As CellFormatSettings
        ''' <summary>
        ''' Settings is passed to the parser together with the format text, which is "General" when
        ''' none is given.
        ''' </summary>
        Sub New(Optional ByVal s$ = "General")
            SpreadHelpers.ParseConditionRules(s, Settings)
            NumberFormat = DefaultNumberFormat
        End Sub
        ''' <summary>
        ''' Measures numbers against the unzoomed cell width and, when a number cannot fit, fills
        ''' the cell through FillTextToWidth; the base painter runs afterwards in every case.
        ''' </summary>
        Public Overrides Sub PaintCell(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle, _
                ByVal appearance As FarPoint.Win.Spread.Appearance, ByVal value As Object, ByVal isSelected As Boolean, ByVal isLocked As Boolean, ByVal zoomFactor As Single)
            If Not value Is Nothing Then
                Dim oldcolor As Color
                Dim w As Double
                Dim i As Integer
                Dim txt As String
                Dim size As SizeF
                Dim len As Double
                i = 0
                ' For example, a 200-pixel rectangle at zoom 2 gives w = 100.
                w = r.Width / zoomFactor
                If TypeOf value Is String Then
                    ' Count -1 with start 1 replaces every occurrence in the string.
                    value = Replace(CType(value, String), StringTable5.GetResourceId(311384), StringTable5.GetResourceId(320799), 1, -1)
                End If
                ' IsNumeric also accepts numeric strings, so text such as "3.5" takes this branch.
                If IsNumeric(value) Then
                    IsDateFormat = False
                    SpreadHelpers.ResolveRuleColor(value, appearance.ForeColor, FormatString, Settings)
                    ' The decimal count is chosen here only when FormatString matches the resource
                    ' text (case-insensitively) or is empty.
                    If UCase(FormatString) = StringTable5.GetResourceId(320802) Or FormatString = "" Then
                        ' The suffix runs from 11 down to 0; if 11 and 10 are too wide but 9 fits,
                        ' the loop stops with i = 3 and FormatString ends in 9.
                        Do
                            FormatString = StringTable5.GetResourceId(310741) & CStr(11 - i)
                            ' Width of text (includes "-" if neg, and "." if decimals > 0
                            ' A number held as text is painted as it stands, so its own text is measured.
                            txt = If(TypeOf value Is String, CStr(value), Format(value, FormatString))   ' (decimals)
                            size = g.MeasureString(txt, appearance.Font)
                            len = size.Width
                            i += 1
                        Loop Until len < w Or i > 11   ' cell width
                        ' The fill stands only when even the zero-decimal text is too wide.
                        If len >= w Then
                            SpreadHelpers.FillTextToWidth(StringTable5.GetResourceId(311314), w, value, g, appearance)
                        End If
                    Else
                        ' A custom FormatString is left as it is; the value's default Format text
                        ' is measured instead.
                        txt = Format(value)
                        size = g.MeasureString(txt, appearance.Font)
                        len = size.Width
                        ' Here the fill happens only when the text is strictly wider than w, while
                        ' the loop branch also fills at equal width.
                        If len > w Then
                            SpreadHelpers.FillTextToWidth(StringTable5.GetResourceId(311314), w, value, g, appearance)
                        End If
                    End If
                Else
                    ' oldcolor still holds the default Color value here, so any ForeColor set in
                    ' Settings is applied to non-numeric values.
                    If Settings.ForeColor <> oldcolor Then
                        appearance.ForeColor = Settings.ForeColor
                    End If
                End If
            End If
            ' Runs for Nothing values too, so the base type still paints empty cells.
            MyBase.PaintCell(g, r, appearance, value, isSelected, isLocked, zoomFactor)
        End Sub
        Public Overrides Property FormatString() As String
            Get
                Return MyBase.FormatString
            End Get
            Set(ByVal Value As String)
                ' An empty format is swapped for the resource default, so setting this property
                ' never stores an empty string.
                If Value = "" Then Value = StringTable5.GetResourceId(43123)
                MyBase.FormatString = Value
            End Set
        End Property
    End Class
    Friend NotInheritable Class FormattedTextCellType : Inherits FarPoint.Win.Spread.CellType.TextCellType
        Friend EditFormat As String = StringTable5.GetResourceId(84230)
        Sub New()
            MaxLength = MaxTextLength
        End Sub
        ''' <summary>
        ''' Numeric values, including numeric strings, go through CDbl and EditFormat before they
        ''' reach the editor.
        ''' </summary>
        Public Overrides Sub SetEditorValue(ByVal value As Object)
            If IsNumeric(value) Then
                MyBase.SetEditorValue(Format(CDbl(value), EditFormat))
            Else
                MyBase.SetEditorValue(value)
            End If
        End Sub
        ''' <summary>
        ''' Numeric editor text comes back as Double; anything else is returned as the editor gave
        ''' it.
        ''' </summary>
        Public Overrides Function GetEditorValue() As Object
            Dim value As Object
            value = MyBase.GetEditorValue
            If IsNumeric(value) Then
                Return CDbl(value)
            Else
                Return value
            End If
        End Function
    End Class
    Public Enum SpecialCode
        [Default] = 0
        Invalid = -1
        Missing2 = -2
        Overflow = -3
        Fifty = -50
        Hundred = -100
        HundredOne = -101
        HundredTwo = -102
        TwentyThree = 23
        Six = 6
        ThirtyTwo = 32
        FortyEight = 48
        Seven = 7
        FiftyFour = 54
        ThirtyFive = 35
        Nine = 9
        ThirtyThree = 33
        One = 1
        TwentyNine = 29
        ThirtySeven = 37
        Ten = 10
        Eleven = 11
        FiftyOne = 51
        Twenty = 20
        ThirtyEight = 38
        Twelve = 12
        Seventeen = 17
        TwentyTwo = 22
        Thirteen = 13
        Fourteen = 14
        Thirty = 30
        Fifteen = 15
        Sixteen = 16
        ThirtyOne = 31
    End Enum
    Public Structure DateCondition
        Public BackColor As Color
        Public FirstDate As DateTime
        Public FirstOperator As FarPoint.Win.Spread.ComparisonOperator
        Public SecondDate As DateTime
        Public SecondOperator As FarPoint.Win.Spread.ComparisonOperator
        Public ConditionText As String
    End Structure
    ''' <summary>
    ''' The members are distinct powers of two, so they can be combined with Or and tested with And.
    ''' </summary>
    Public Enum ConditionFlags
        None = 0
        Start = 1
        Middle = 2
        [End] = 4
    End Enum
    Public Structure NumericCondition
        Public BackColor As Color
        Public FirstValue As Double
        Public FirstOperator As FarPoint.Win.Spread.ComparisonOperator
        Public SecondValue As Double
        Public SecondOperator As FarPoint.Win.Spread.ComparisonOperator
        Public ConditionText As String
    End Structure
    ''' <summary>
    ''' Rules here holds DateCondition entries, while CellFormatSettings holds NumericCondition
    ''' entries.
    ''' </summary>
    Public Structure ConditionalStyle
        Public BackColor As Color
        Public Name As String
        Public Index As Integer
        Public Rules() As DateCondition
        Public ForeColor As Color
    End Structure
    ''' <summary>
    ''' Date and Mixed share the value 2, so a variable holding 2 compares equal to both.
    ''' </summary>
    Public Enum ValueKind
        Number = 0
        Text = 1
        [Date] = 2
        ' The InternalType that the exporter and the model factors read with: numbers stay numbers.
        Mixed = 2
    End Enum
    ''' <summary>
    ''' FormattedGeneralCellType keeps one of these in Settings; being a structure, it starts with
    ''' empty colours, a Nothing Rules array and Index 0 until the parser fills it.
    ''' </summary>
    Public Structure CellFormatSettings
        Public BackColor As Color
        Public Name As String
        Public Index As Integer
        Public Rules() As NumericCondition
        Public ForeColor As Color
    End Structure

End Module
End Namespace

' Maps a numeric code to a new array of looked-up texts, and declares value-type records that nest
' inside one another. SelectErrorMessages fills only slots 1, 4 and 6 of a seven-element array.
' Slot 1 comes from an id specific to the case, while slots 4 and 6 use ids shared by every case.
' ProjectConfig is the outermost record, holding SimulationState and ParameterSet values, which in
' turn hold VectorRecord bounds directly or through BoundsHolder.
Namespace Charting
Module ErrorTexts
    Public Sub SelectErrorMessages(ByRef code As Integer, ByRef messages As String())
        ' A code matching no case leaves messages exactly as the caller passed it, whether that is
        ' an earlier array or Nothing.
        Select Case code
            Case 164
                ' New String(6) gives indices 0 through 6, so slots 0, 2, 3 and 5 stay Nothing and
                ' readers must allow for empty entries.
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(975742)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 165
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(975805)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Matches 189 or any code from 211 through 213; for example, 212 falls in the range
            ' and gets the same slot-1 text as 189.
            Case 189, 211 To 213
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(975878)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 190, 214 To 216
                messages = New String(6) {}
                messages(1) = StringTable5.GetResourceId(975975)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub

    Public Structure VectorRecord
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
        Dim W As Double
        Dim Code As Integer
        Dim Alpha As Double
        Dim Beta As Double
        Dim Gamma As Double
        Dim Delta As Double
        Dim Epsilon As Double
        Dim Zeta As Double
    End Structure

    ''' <summary>
    ''' Assigning a ProjectConfig copies its scalar and structure fields, but array fields such as
    ''' Items, Secondary and Ranges are references shared with the copy and stay Nothing until
    ''' allocated.
    ''' </summary>
    Public Structure ProjectConfig
        Dim Scale As Double
        Dim Title As String
        Dim Revision As Integer
        Dim Author As String
        Dim Company As String
        Dim Country As String
        Dim Region As String
        Dim Notes As String
        Dim Summary As String
        Dim Footer As String
        Dim Items() As SimulationState
        Dim Values() As Object
        Dim Left As Integer
        Dim Right As Integer
        Dim Top As Integer
        Dim Bottom As Integer
        Dim Rows As Integer
        Dim Columns As Integer
        Dim Depth As Integer
        Dim Layers As Integer
        Dim Ids() As Integer
        Dim Gains() As Double
        Dim Alpha As Integer
        Dim Beta As Integer
        Dim Gamma As Integer
        Dim Delta As Integer
        Dim Epsilon As Integer
        Dim Zeta As Integer
        Dim Eta As Integer
        Dim Theta As Integer
        Dim Primary As ParameterSet
        Dim Secondary() As ParameterSet
        Dim Ranges() As BoundsHolder
    End Structure

    ''' <summary>
    ''' Wraps one VectorRecord so that the Ranges arrays in ProjectConfig and ParameterSet can hold
    ''' bounds as elements.
    ''' </summary>
    Public Structure BoundsHolder
        Dim Bounds As VectorRecord
    End Structure


    Public Structure ParameterSet
        Dim Values() As Double
        Dim Mean As Double
        Dim Variance As Double
        Dim Skew As Double
        Dim Kurtosis As Double
        Dim Minimum As Double
        Dim Maximum As Double
        Dim Median As Double
        Dim Spread As Double
        Dim Lower As Double
        Dim Upper As Double
        Dim Center As Double
        Dim Radius As Double
        Dim Span As Double
        Dim Weights() As Double
        Dim Offset As Double
        Dim Slope As Double
        Dim Coefficients() As Double

        Dim Bias As Double
        Dim Gain As Double
        Dim Decay As Double

        Dim Threshold As Double
        Dim Tolerance As Double
        Dim Ranges() As BoundsHolder
    End Structure


    ''' <summary>
    ''' End is bracketed because it is a keyword; Matrix is two-dimensional and, like the other
    ''' arrays here, stays Nothing until allocated.
    ''' </summary>
    Public Structure SimulationState
        Dim Bounds As VectorRecord
        Dim Start() As Double
        Dim [End]() As Double
        Dim Mode As Integer
        Dim Label As String
        Dim Minimum As Double
        Dim Maximum As Double
        Dim Extra As Object
        Dim Shift As Integer
        Dim Samples() As Double
        Dim Weights() As Double
        Dim Matrix(,) As Double

    End Structure
    Public Structure LabelRecord
        Dim Position As Integer
        Dim Caption As String
        Dim Order As Integer
        Dim Group As Integer
        Dim Priority As Integer
    End Structure

    Public Structure IndexedValues
        Dim Number As Integer
        Dim Flags As Integer
        Dim Samples() As Double
    End Structure

    Public Structure CalibrationRecord
        Dim Identifier As Integer
        Dim Name As String
        Dim Revision As Integer
        Dim Description As String
        Dim Indices() As Integer
        Dim Width As Integer
        Dim Height As Integer
        Dim Depth As Integer
        Dim Segments() As LabelRecord
        Dim Offset As Integer
    End Structure

    ''' <summary>
    ''' Cube is three-dimensional, and because Payload is typed Object, value types stored there are
    ''' boxed.
    ''' </summary>
    Public Structure DataBlock
        Dim Kind As Integer
        Dim Payload As Object
        Dim Indices() As Integer
        Dim Cube(,,) As Double
        Dim Weights() As Double
        Dim Biases() As Double
    End Structure

    Public Structure SampleRecord
        Dim Index As Integer
        Dim Data As Object
        Dim Kind As Integer
        Dim Ratio As Double
        Dim Status As Integer
        Dim Flags As Integer
        Dim Count As Integer
    End Structure

End Module
End Namespace

Namespace Charting
''' <summary>
''' The module keeps no fields. The result depends only on d and on what StringTable5 returns, so
''' repeated calls with the same code build equal arrays.
''' </summary>
Module ErrorMessageTable
    ''' <summary>
    ''' Fills e for error code d. A known code replaces e with a new seven-slot array (indices 0 to
    ''' 6). Slot 1 gets the code's own message, and slots 4 and 6 get the same two texts for every
    ''' known code. Slots 0, 2, 3 and 5 stay Nothing, so readers of e must tolerate null entries. d
    ''' is never written. e has to be ByRef because ReDim swaps the array the caller sees.
    ''' </summary>
    Public Sub FillErrorMessages(ByRef d As Integer, ByRef e As String())
        ' There is no Case Else. A code without a Case (for example 6 to 106, 108, or 136 to 138)
        ' leaves e exactly as passed in, even if that is Nothing or an array of another size.
        ' Callers must not assume e was reset.
        Select Case d
            ' Codes 1 through 4 map to one shared slot-1 message.
            Case 1, 2, 3, 4
                ' ReDim without Preserve throws away whatever e held before, so an earlier message
                ' never carries over into slots this branch leaves empty. Every known-code branch
                ' repeats this exact size. A new Case needs the same ReDim and both shared slots,
                ' or its array shape will differ from the rest.
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(971709)
                ' Resources 971764 (slot 4) and 971791 (slot 6) are identical in every branch.
                ' Changing either one means editing every Case, or codes will disagree on the
                ' shared texts.
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 5
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(971818)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 107
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(971913)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 109
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(971988)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 110
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972053)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 111
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972118)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 112
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972177)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 113
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972238)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 114
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972307)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 115
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972368)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 116
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972439)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 117
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972522)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 118
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972579)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 119
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972650)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 120
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972737)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 121
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972798)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 122
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972861)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 123
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972930)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 124
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(972999)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 125
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973068)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 126
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973143)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            ' Codes 127, 239 and 240 share one slot-1 message. A value must appear in only one
            ' Case. Select Case runs the first match, so a repeat in a later Case would never be
            ' reached.
            Case 127, 239, 240
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973220)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 128
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973275)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 129
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973350)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 130
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973423)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 131
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973482)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 132
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973553)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 133
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973638)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 134
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973703)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 135
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973778)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 139
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973861)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 140
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973910)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 141
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(973971)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 142
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974026)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 143
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974081)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 157
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974144)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 158
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974215)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 159
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974272)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 160
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974331)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 161
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974398)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 162
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974457)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 163
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974522)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 166
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974589)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 167
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974684)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 181
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974727)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 182
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974808)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 183
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(974915)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 184
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975022)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 185
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975111)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 186
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975218)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 187
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975315)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            ' Codes 188 and 208 to 210 share one slot-1 message. Moving any of these into its own
            ' Case requires removing it from this list first.
            Case 188, 208, 209, 210
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975384)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 251
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975449)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 254
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975554)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
            Case 255
                ReDim e(6)
                e(1) = StringTable5.GetResourceId(975647)
                e(4) = StringTable5.GetResourceId(971764)
                e(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub

End Module
End Namespace

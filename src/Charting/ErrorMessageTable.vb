' Turns an integer error code into the message array a caller passes in. A Select Case picks one
' branch per code, and the branch fills the array through StringTable5.GetResourceId. Every
' handled branch makes the same three lookups in the same order: slot 1, then slot 4, then slot 6.
' Only the slot 1 argument varies between branches. Several codes share a branch, so different
' codes can yield identical arrays, and nothing is cached between calls, so each call repeats its
' lookups.
Namespace Charting
''' <summary>
''' The module keeps no fields. The result depends only on errorCode and on what StringTable5
''' returns, so repeated calls with the same code build equal arrays.
''' </summary>
Module ErrorMessageTable
    ''' <summary>
    ''' Fills messages for errorCode. A known code replaces messages with a new seven-slot array
    ''' (indices 0 to 6). Slot 1 gets the code's own message, and slots 4 and 6 get the same two
    ''' texts for every known code. Slots 0, 2, 3 and 5 stay Nothing, so readers of messages must
    ''' tolerate null entries. errorCode is never written. messages has to be ByRef because ReDim
    ''' swaps the array the caller sees.
    ''' </summary>
    Public Sub FillErrorMessages(ByRef errorCode As Integer, ByRef messages As String())
        ' There is no Case Else. A code without a Case (for example 6 to 106, 108, or 136 to 138)
        ' leaves messages exactly as passed in, even if that is Nothing or an array of another size.
        ' Callers must not assume messages was reset.
        Select Case errorCode
            ' Four codes share one branch. errorCode 3 and errorCode 1 both end with slot 1 filled
            ' from GetResourceId(971709), so a caller cannot tell from messages alone which of the
            ' four codes occurred.
            Case 1, 2, 3, 4
                ' ReDim without Preserve throws away whatever messages held before, so an earlier
                ' message never carries over into slots this branch leaves empty. Every known-code
                ' branch repeats this exact size. A new Case needs the same ReDim and both shared
                ' slots, or its array shape will differ from the rest.
                ReDim messages(6)
                ' Slot 1 is the only code-specific entry. Only this branch passes 971709 here, and
                ' every other branch passes its own value.
                messages(1) = StringTable5.GetResourceId(971709)
                ' Slot 4 receives the result for 971764, the argument every handled branch passes
                ' here. Changing the shared text means editing this argument in each branch.
                messages(4) = StringTable5.GetResourceId(971764)
                ' Slot 6 is filled last. If any of the three GetResourceId calls throws, the
                ' exception leaves the Sub after the ReDim has run. A caller that passed a plain
                ' variable then already holds the new array, with the later slots still Nothing.
                messages(6) = StringTable5.GetResourceId(971791)
            ' Code 5 has its own branch only because its slot 1 argument, 971818, differs from the
            ' one used for codes 1 to 4. Slots 4 and 6 match those codes exactly.
            Case 5
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(971818)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' The handled codes jump from 5 to 107 here, and 108 is skipped. errorCode 108 returns
            ' with messages exactly as the caller passed it, while 107 and 109 each get a fresh
            ' array.
            Case 107
                ReDim messages(6)
                ' Only code 107 passes 971913, so no other code in the table reaches this slot 1
                ' text.
                messages(1) = StringTable5.GetResourceId(971913)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Codes 109 through 135 each have their own branch and their own slot 1 argument, and
            ' those arguments grow with the code. Nothing but the slot 1 argument separates these
            ' branches.
            Case 109
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(971988)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 110
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972053)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 111
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972118)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 112
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972177)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 113
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972238)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 114
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972307)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 115
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972368)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 116
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972439)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 117
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972522)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 118
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972579)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 119
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972650)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 120
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972737)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 121
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972798)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 122
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972861)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 123
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972930)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 124
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(972999)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 125
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973068)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 126
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973143)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Codes 239 and 240 are listed with 127, far from their numeric neighbours. errorCode
            ' 240 therefore produces the same array as 127, with slot 1 from
            ' GetResourceId(973220). Editing this branch changes the result for all three codes at
            ' once.
            Case 127, 239, 240
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973220)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 128
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973275)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' After 135 the handled codes resume at 139 and run without a gap up to 143.
            Case 129
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973350)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 130
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973423)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 131
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973482)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 132
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973553)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 133
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973638)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 134
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973703)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 135
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973778)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 139
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973861)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 140
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973910)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 141
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(973971)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 142
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974026)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Code 143 closes this run. Codes 144 to 156 have no Case, so errorCode 150 comes back
            ' with messages holding whatever it held before the call.
            Case 143
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974081)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Code 157 opens a run that lasts to 163. Codes 164 and 165 after it have no branch.
            Case 157
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974144)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 158
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974215)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 159
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974272)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 160
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974331)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 161
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974398)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 162
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974457)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 163
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974522)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Codes 166 and 167 are the last two before another gap, 168 to 180, where no code
            ' changes messages.
            Case 166
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974589)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 167
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974684)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Codes 181 to 187 each get their own slot 1 argument before the shared group that
            ' starts at 188.
            Case 181
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974727)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 182
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974808)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 183
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(974915)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 184
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975022)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 185
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975111)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 186
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975218)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 187
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975315)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Code 188 shares its branch with 208, 209 and 210, while codes 189 to 207 match no
            ' Case at all. errorCode 209 therefore ends with slot 1 from GetResourceId(975384),
            ' the same as 188.
            Case 188, 208, 209, 210
                ReDim messages(6)
                ' Four codes resolve to this one lookup, so changing this argument changes the
                ' slot 1 text for 188, 208, 209 and 210 together.
                messages(1) = StringTable5.GetResourceId(975384)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Between 210 and 251, only 239 and 240 are handled, through the Case 127 branch
            ' higher up. Any other code in that span leaves messages as passed.
            Case 251
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975449)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Codes 252 and 253 have no Case, so at the top of the range only 251, 254 and 255 are
            ' handled.
            Case 254
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975554)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Code 255 is the largest handled code. Zero, negative codes and anything above 255
            ' match no Case and return with messages unchanged, so callers that need a defined
            ' array must check for that themselves. Select Case runs only the first Case whose
            ' label matches. A new Case that repeats a value already listed, such as 239, would
            ' never be reached.
            Case 255
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(975647)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub

End Module
End Namespace

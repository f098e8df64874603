' Fills a caller's string array with entries chosen by a numeric message id, each fetched through
' StringTable5.GetResourceId from a fixed numeric key. Every id handled here except 34 produces a
' seven-element array: slot 1 varies by id, while slots 4 and 6 always come from the same two
' keys. Id 34 instead produces a 96-element array with slots 1 through 8 filled. Several ids share
' one branch and so receive identical entries, and ids with no branch leave the caller's array
' exactly as it was passed in.
Namespace Charting
Module MessageLoader
    ''' <summary>
    ''' messages is ByRef, so the ReDim in a matched branch replaces the caller's array variable
    ''' itself, and whatever it held before is discarded rather than merged. messageId is ByRef but
    ''' is only read. For an id with no Case nothing is assigned, so a caller that passed Nothing
    ''' still holds Nothing afterwards, and one that passed an old array keeps its old contents.
    ''' Callers cannot assume the array was refreshed.
    ''' </summary>
    Sub LoadMessages(ByRef messageId As Integer, ByRef messages As String())
        ' Branches are chosen by exact match on the id. The values covered are 6 to 39, 43 to 61,
        ' 63, 64 and 145 to 155, so for example 1 to 5, 40 to 42, 62 and 65 to 144 fall through
        ' with no change.
        Select Case messageId
            Case 6
                ' ReDim without Preserve and with an upper bound of 6 yields indices 0 to 6, seven
                ' elements, all starting as Nothing. Only 1, 4 and 6 are assigned below, so
                ' indices 0, 2, 3 and 5 stay Nothing and any reader must skip or tolerate them.
                ReDim messages(6)
                ' Slot 1 is the only entry that differs between the six-slot branches; changing
                ' the key here changes the entry for id 6 alone.
                messages(1) = StringTable5.GetResourceId(1450030)
                ' This key for slot 4, and the one for slot 6 on the next line, repeat unchanged
                ' in every six-slot branch, so a change to what either key resolves to affects all
                ' of those ids together.
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 7
                ' Each branch does its own ReDim before assigning. A new branch that skipped it
                ' would write into the caller's old array, failing with an index error if that
                ' array is Nothing or has fewer than seven elements, or mixing in stale entries
                ' otherwise.
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1450284)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 8
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1450450)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 9
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1450729)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 10
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1498980)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 11
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1499150)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 12
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1451420)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 13
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1451738)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 14
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1452036)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 15
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1452368)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 16
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1499265)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 17
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1499356)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 18
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1453217)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 19
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1453539)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 20
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1453773)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 21
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1454033)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 22
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1499520)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 23
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1499684)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 24
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1499791)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 25
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1454992)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 26
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1455196)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 27
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1058495)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 28
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1455485)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 29
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1062109)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 30
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1067134)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 31
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1071222)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 32
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1080531)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 33
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1102981)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 34
                ' Id 34 is the one branch with a different shape. Upper bound 95 gives 96
                ' elements, indices 0 to 95, of which only 1 through 8 are assigned below with
                ' eight distinct keys, leaving index 0 and 9 to 95 as Nothing. Code that reads
                ' slot 4 or 6 expecting the shared entries gets id-34-specific ones here instead.
                ReDim messages(95)
                messages(1) = StringTable5.GetResourceId(1499870)
                messages(2) = StringTable5.GetResourceId(1499919)
                messages(3) = StringTable5.GetResourceId(1499948)
                messages(4) = StringTable5.GetResourceId(1499987)
                messages(5) = StringTable5.GetResourceId(1500020)
                messages(6) = StringTable5.GetResourceId(1500069)
                messages(7) = StringTable5.GetResourceId(1500130)
                messages(8) = StringTable5.GetResourceId(1500187)
            Case 35
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1062536)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' A Case list with several values maps all of them to one branch, so ids 36 and 37 get
            ' identical arrays; the same holds for 38 and 39 in the next branch.
            Case 36, 37
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500260)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 38, 39
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500357)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 43
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500456)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 44
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500573)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 45
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500723)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Worked example: messageId 48 matches this list, so the caller receives a
            ' seven-element array with slot 1 from key 1500865, slots 4 and 6 from the shared
            ' keys, and the other four slots Nothing. Ids 46, 47 and 49 yield the same array.
            Case 46, 47, 48, 49
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500865)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 50, 51, 52, 53
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1500995)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 54, 55, 56, 57
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501157)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 58, 59, 60, 61
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501315)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Id 62 is not listed between the 58 to 61 branch and this one, so it falls through
            ' and leaves the array untouched.
            Case 63
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501430)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 64
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501513)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Handled ids jump from 64 to 145 here. 145, 146 and 147 share one slot-1 key, while
            ' 148 to 155 below each have their own.
            Case 145, 146, 147
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501608)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 148
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501774)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 149
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501871)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 150
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1501968)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 151
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1502067)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 152
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1502211)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 153
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1502347)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            Case 154
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1502513)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
            ' Id 155 is the highest value handled; any larger id, and any zero or negative id,
            ' matches no branch and the array is returned as passed.
            Case 155
                ReDim messages(6)
                messages(1) = StringTable5.GetResourceId(1502671)
                messages(4) = StringTable5.GetResourceId(971764)
                messages(6) = StringTable5.GetResourceId(971791)
        End Select
    End Sub
End Module
End Namespace

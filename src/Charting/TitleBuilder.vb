' Fills a title record with text looked up by numeric id from StringTable5. A language code picks
' the set of ids, and a kind code picks which fragments are joined. The procedure first clears T9,
' then sets t1 through T5 for the chosen language and picks T7 from the wording flag. Last, it
' builds T6 and T8, and sometimes T7U and T9, by joining looked-up fragments with T7 and one entry
' of values. Language codes 0 and 1 share a branch, 2 has its own, and every other code falls to
' the last branch.
Namespace Charting
Module TitleBuilder
    ''' <summary>
    ''' Only title is assigned, so the caller's other arguments come back unchanged. Every kind
    ''' branch reads values(index), so index must lie within the bounds of values or the access
    ''' throws. T7U is never cleared, so for kinds other than 4 it keeps whatever the record already
    ''' held.
    ''' </summary>
    Public Sub BuildTitle(ByRef prefix As String, ByRef language As Integer, ByRef kind As Integer, ByRef index As Integer, ByRef wording As Integer, ByRef values() As String, ByRef title As SampleSizeTypes.PASSP2TitleType)
        ' T9 is cleared first because only some branches set it; language 2 with kind 1, for
        ' example, leaves it empty.
        title.T9 = ""
        Select Case language
            Case 0, 1
                title.t1 = Charting.StringTable5.GetResourceId(1135430)
                title.t2 = Charting.StringTable5.GetResourceId(1388073)
                title.T3 = Charting.StringTable5.GetResourceId(1136878)
                title.T4 = Charting.StringTable5.GetResourceId(1136873)
                title.T5 = prefix & Charting.StringTable5.GetResourceId(1388088)
                ' When wording is nonzero, T7 reuses this branch's T3 id (1136878); the other
                ' language branches follow the same pattern with their own T3 id.
                If wording = 0 Then
                    title.T7 = Charting.StringTable5.GetResourceId(1949)
                Else
                    title.T7 = Charting.StringTable5.GetResourceId(1136878)
                End If
                ' Kinds 1 and 2 build T6 and T8 from the same leading fragments, with T7 inserted
                ' twice. Only the tail differs: T6 ends with id 1388209 plus values(index), and T8
                ' ends with id 136506. Any other kind except 4, such as 0 or 3, goes to Case Else.
                Select Case kind
                    Case 2
                        title.T6 = Charting.StringTable5.GetResourceId(1388155) & title.T7 & Charting.StringTable5.GetResourceId(1388178) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388155) & title.T7 & Charting.StringTable5.GetResourceId(1388178) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                    Case 1
                        title.T6 = Charting.StringTable5.GetResourceId(1388246) & title.T7 & Charting.StringTable5.GetResourceId(1388269) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388246) & title.T7 & Charting.StringTable5.GetResourceId(1388269) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                    Case 4
                        ' Kind 4 overwrites T7 whatever wording was, so the choice made above has
                        ' no effect in this case.
                        title.T7 = Charting.StringTable5.GetResourceId(1388300)
                        title.T7U = Charting.StringTable5.GetResourceId(1388309)
                        ' values(index) goes into T9 only; T6 does not contain it.
                        title.T9 = Charting.StringTable5.GetResourceId(1110098) & values(index)
                        title.T6 = Charting.StringTable5.GetResourceId(1388246) & title.T7 & Charting.StringTable5.GetResourceId(1388318) & title.T7U & Charting.StringTable5.GetResourceId(1388341) & title.T7 & Charting.StringTable5.GetResourceId(1388354) & title.T7U & Charting.StringTable5.GetResourceId(136506)
                        ' T8 is a copy of T6 here, so both hold the same text.
                        title.T8 = title.T6

                    Case Else
                        title.T8 = Charting.StringTable5.GetResourceId(1388375) & title.T7 & Charting.StringTable5.GetResourceId(1388396) & title.T7 & Charting.StringTable5.GetResourceId(136506)
                        ' T8 must be built before this line because T6 is T8 with id 1388429 and
                        ' values(index) appended; swapping the two lines would give T6 a stale T8.
                        title.T6 = title.T8 & Charting.StringTable5.GetResourceId(1388429) & values(index)
                        ' Only this language group's fallback kind sets T9; the fallbacks of the
                        ' other two groups leave it empty.
                        title.T9 = Charting.StringTable5.GetResourceId(1110098) & values(index)
                End Select
            Case 2
                title.t1 = Charting.StringTable5.GetResourceId(1019549)
                title.t2 = Charting.StringTable5.GetResourceId(1388464)
                title.T3 = Charting.StringTable5.GetResourceId(1136888)
                title.T4 = Charting.StringTable5.GetResourceId(1136883)
                title.T5 = prefix & Charting.StringTable5.GetResourceId(1388479)
                ' Unlike languages 0 and 1, wording 0 here picks id 20285, which the last language
                ' branch also uses.
                If wording = 0 Then
                    title.T7 = Charting.StringTable5.GetResourceId(20285)
                Else
                    title.T7 = Charting.StringTable5.GetResourceId(1136888)
                End If
                Select Case kind
                    Case 2
                        title.T6 = Charting.StringTable5.GetResourceId(1388536) & title.T7 & Charting.StringTable5.GetResourceId(1388559) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388536) & title.T7 & Charting.StringTable5.GetResourceId(1388559) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                    Case 1
                        title.T6 = Charting.StringTable5.GetResourceId(1388590) & title.T7 & Charting.StringTable5.GetResourceId(1388613) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388590) & title.T7 & Charting.StringTable5.GetResourceId(1388613) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                    Case 4
                        title.T7 = Charting.StringTable5.GetResourceId(1388644)
                        title.T7U = Charting.StringTable5.GetResourceId(1388653)
                        ' The fragment joining T7U to the second T7 (id 1388341) is the same in
                        ' the kind 4 case of all three language groups; only the surrounding ids
                        ' differ.
                        title.T6 = Charting.StringTable5.GetResourceId(1388590) & title.T7 & Charting.StringTable5.GetResourceId(1388662) & title.T7U & Charting.StringTable5.GetResourceId(1388341) & title.T7 & Charting.StringTable5.GetResourceId(1388685) & title.T7U & Charting.StringTable5.GetResourceId(136506)
                        title.T9 = Charting.StringTable5.GetResourceId(1110098) & values(index)
                        title.T8 = title.T6
                    Case Else
                        ' T6 and T8 are built separately, as in kinds 1 and 2, rather than T6
                        ' being derived from T8 as in the first language group.
                        title.T6 = Charting.StringTable5.GetResourceId(1388706) & title.T7 & Charting.StringTable5.GetResourceId(1388727) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388706) & title.T7 & Charting.StringTable5.GetResourceId(1388727) & title.T7 & Charting.StringTable5.GetResourceId(136506)
                End Select
            ' Any language code other than 0, 1 or 2 lands here. For example, language 7 with
            ' wording 1 and kind 3 sets T7 from id 1136900, builds T6 and T8 through the Case Else
            ' below, and leaves T9 empty.
            Case Else
                title.t1 = Charting.StringTable5.GetResourceId(1377585)
                title.t2 = Charting.StringTable5.GetResourceId(1388760)
                title.T3 = Charting.StringTable5.GetResourceId(1136900)
                title.T4 = Charting.StringTable5.GetResourceId(1136893)
                title.T5 = prefix & Charting.StringTable5.GetResourceId(1388775)
                If wording = 0 Then
                    title.T7 = Charting.StringTable5.GetResourceId(20285)
                Else
                    title.T7 = Charting.StringTable5.GetResourceId(1136900)
                End If
                Select Case kind
                    Case 2
                        title.T6 = Charting.StringTable5.GetResourceId(1388842) & title.T7 & Charting.StringTable5.GetResourceId(1388865) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388842) & title.T7 & Charting.StringTable5.GetResourceId(1388865) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                    Case 1
                        title.T6 = Charting.StringTable5.GetResourceId(1388898) & title.T7 & Charting.StringTable5.GetResourceId(1388921) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1388898) & title.T7 & Charting.StringTable5.GetResourceId(1388921) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                    Case 4
                        title.T7 = Charting.StringTable5.GetResourceId(1388954)
                        title.T7U = Charting.StringTable5.GetResourceId(1388965)
                        title.T6 = Charting.StringTable5.GetResourceId(1388898) & title.T7 & Charting.StringTable5.GetResourceId(1388976) & title.T7U & Charting.StringTable5.GetResourceId(1388341) & title.T7 & Charting.StringTable5.GetResourceId(1388999) & title.T7U & Charting.StringTable5.GetResourceId(136506)
                        title.T9 = Charting.StringTable5.GetResourceId(1110098) & values(index)
                        title.T8 = title.T6

                    Case Else
                        title.T6 = Charting.StringTable5.GetResourceId(1389022) & title.T7 & Charting.StringTable5.GetResourceId(1389043) & title.T7 & Charting.StringTable5.GetResourceId(1388209) & values(index)
                        title.T8 = Charting.StringTable5.GetResourceId(1389022) & title.T7 & Charting.StringTable5.GetResourceId(1389043) & title.T7 & Charting.StringTable5.GetResourceId(136506)

                End Select
        End Select
    End Sub
End Module
End Namespace

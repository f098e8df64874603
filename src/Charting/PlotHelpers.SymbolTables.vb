' Builds seventeen character-code tables in the shared AppGlobals.TextSettings structure. Each
' table is filled the same way: set FixedFontName, reserve a 257-slot Code array, append values
' with a running index n, then store the last used index in N and shrink the array to fit. The
' groups do not depend on each other. Their position in D is the only link between them. Calling
' the routine again discards and rebuilds every table.
Namespace Charting
Partial Module PlotHelpers
    Public Sub InitializeSymbolTables()

        '2012.10.10 행 삭제로 인한 처리 추가... (영문 대소문자 등 추가)

        Dim i, n As Integer

        ' N holds the highest index of D rather than a count, so 16 gives seventeen groups, D(0)
        ' through D(16); each group's own N follows the same convention.
        AppGlobals.TextSettings.N = 16
        ' ReDim without Preserve replaces the whole array, so tables from an earlier call are
        ' dropped before being rebuilt.
        ReDim AppGlobals.TextSettings.D(AppGlobals.TextSettings.N)

        '  1. 영숫자
        With AppGlobals.TextSettings.D(0)
            .FixedFontName = ""
            ' n starts at -1 so that the first "n = n + 1" writes to index 0; after the last
            ' append, n is the index of the final entry.
            n = -1

            ' 256 is an upper bound, giving 257 working slots; appending more than 257 codes to
            ' one group would index past the end and throw, so added codes must keep a group
            ' within that limit.
            ReDim .Code(256)
            For i = 65 To 90 'A~Z
                n = n + 1 : .Code(n) = i
            Next

            For i = 97 To 122 'a~z
                n = n + 1 : .Code(n) = i
            Next

            For i = 48 To 57 '0~9
                n = n + 1 : .Code(n) = i
            Next

            ' Fifteen single codes follow the 62 letters and digits, so this group ends with 77
            ' entries and N = 76.
            n = n + 1 : .Code(n) = 189
            n = n + 1 : .Code(n) = 8531
            n = n + 1 : .Code(n) = 8532
            n = n + 1 : .Code(n) = 188
            n = n + 1 : .Code(n) = 190
            n = n + 1 : .Code(n) = 8533
            n = n + 1 : .Code(n) = 8534
            n = n + 1 : .Code(n) = 8535
            n = n + 1 : .Code(n) = 8536
            n = n + 1 : .Code(n) = 8537
            n = n + 1 : .Code(n) = 8538
            n = n + 1 : .Code(n) = 8539
            n = n + 1 : .Code(n) = 8540
            n = n + 1 : .Code(n) = 8541
            n = n + 1 : .Code(n) = 8542
            ' ReDim Preserve trims the working array to indices 0..N while keeping the values
            ' already written; here the 257 slots shrink to 77.
            .N = n : ReDim Preserve .Code(.N)
        End With

        '2. 원숫자
        With AppGlobals.TextSettings.D(1)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)

            ' These five ranges hold 73, 20, 15, 15 and 30 codes, 153 in all, so N ends at 152.
            For i = 9398 To 9470 'Ⓐ~⓾
                n = n + 1 : .Code(n) = i
            Next

            For i = 9312 To 9331 '①~⑳
                n = n + 1 : .Code(n) = i
            Next

            For i = 12881 To 12895 '㉑~㉟
                n = n + 1 : .Code(n) = i
            Next

            For i = 12977 To 12991 '㊱~㊿
                n = n + 1 : .Code(n) = i
            Next

            For i = 10102 To 10131 ' ❶~➓
                n = n + 1 : .Code(n) = i
            Next

            .N = n : ReDim Preserve .Code(.N)
        End With

        With AppGlobals.TextSettings.D(2)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)

            ' 1536 through 1791 is exactly 256 codes, filling indices 0 to 255 and leaving one
            ' spare slot that the final ReDim Preserve drops.
            For i = 1536 To 1791 '아라비아 문자
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With

        With AppGlobals.TextSettings.D(3)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)
            For i = 1024 To 1279 '키릴문자
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With

        With AppGlobals.TextSettings.D(4)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)

            '1.1 그리스 문자
            For i = 913 To 937
                n = n + 1 : .Code(n) = i
            Next
            For i = 945 To 969
                n = n + 1 : .Code(n) = i
            Next

            ' Codes stay in append order, not numeric order: these singles come after 969 but are
            ' below 913, so Code cannot be assumed sorted.
            n = n + 1 : .Code(n) = 902
            n = n + 1 : .Code(n) = 904
            n = n + 1 : .Code(n) = 905
            n = n + 1 : .Code(n) = 906
            n = n + 1 : .Code(n) = 908
            n = n + 1 : .Code(n) = 910
            n = n + 1 : .Code(n) = 911
            n = n + 1 : .Code(n) = 912

            For i = 938 To 944
                n = n + 1 : .Code(n) = i
            Next

            For i = 970 To 974
                n = n + 1 : .Code(n) = i
            Next

            For i = 976 To 1023
                n = n + 1 : .Code(n) = i
            Next

            n = n + 1 : .Code(n) = 891
            n = n + 1 : .Code(n) = 892
            n = n + 1 : .Code(n) = 893
            ' The group totals 25 + 25 + 8 + 7 + 5 + 48 + 3 = 121 entries, so N = 120.
            .N = n : ReDim Preserve .Code(.N)
        End With

        '3. 히브리어
        With AppGlobals.TextSettings.D(5)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)

            ' The three ranges add 27, 5 and 36 codes, 68 entries with N = 67; the last range is
            ' numerically lowest but is stored last.
            For i = 1488 To 1514
                n = n + 1 : .Code(n) = i
            Next
            For i = 1520 To 1524
                n = n + 1 : .Code(n) = i
            Next
            For i = 1444 To 1479
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With

        '4. 일반문자
        With AppGlobals.TextSettings.D(6)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)
            ReDim .Code(256)
            ' Each value from 0 to 255 is stored as its own code, giving N = 255; the last three
            ' groups repeat this run and differ only in FixedFontName.
            For i = 0 To 255
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With

        '5. 통화
        With AppGlobals.TextSettings.D(7)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)

            ' Ten single codes come first, then two ranges of 7 and 9; the ranges skip 8364
            ' because it was already added above, so no code appears twice.
            n = n + 1 : .Code(n) = 36
            n = n + 1 : .Code(n) = 162
            n = n + 1 : .Code(n) = 8364
            n = n + 1 : .Code(n) = 165
            n = n + 1 : .Code(n) = 163
            n = n + 1 : .Code(n) = 8355
            n = n + 1 : .Code(n) = 8356
            n = n + 1 : .Code(n) = 8352
            n = n + 1 : .Code(n) = 8353
            n = n + 1 : .Code(n) = 8354

            For i = 8357 To 8363
                n = n + 1 : .Code(n) = i
            Next

            For i = 8365 To 8373
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With

        '6. 문장부호
        With AppGlobals.TextSettings.D(8)
            .FixedFontName = "" : n = -1
            ReDim .Code(256)

            For i = 33 To 47
                n = n + 1 : .Code(n) = i
            Next

            For i = 58 To 64
                n = n + 1 : .Code(n) = i
            Next

            For i = 91 To 96
                n = n + 1 : .Code(n) = i
            Next

            For i = 123 To 126
                n = n + 1 : .Code(n) = i
            Next

            ' After the 32 codes from the four ranges, these sixteen singles bring the group to 48
            ' entries, N = 47.
            n = n + 1 : .Code(n) = 8216
            n = n + 1 : .Code(n) = 8217
            n = n + 1 : .Code(n) = 8220
            n = n + 1 : .Code(n) = 8221
            n = n + 1 : .Code(n) = 8211
            n = n + 1 : .Code(n) = 732
            n = n + 1 : .Code(n) = 169
            n = n + 1 : .Code(n) = 174
            n = n + 1 : .Code(n) = 176
            n = n + 1 : .Code(n) = 182
            n = n + 1 : .Code(n) = 191
            n = n + 1 : .Code(n) = 215
            n = n + 1 : .Code(n) = 247
            n = n + 1 : .Code(n) = 448
            n = n + 1 : .Code(n) = 449
            n = n + 1 : .Code(n) = 450
            .N = n : ReDim Preserve .Code(.N)
        End With

        '7. ZapfDingbats
        With AppGlobals.TextSettings.D(9)
            ' From this group on, FixedFontName is taken from StringTable5.GetResourceId instead
            ' of being empty; groups 9 through 13 all pass the same argument, 28276.
            .FixedFontName = StringTable5.GetResourceId(28276) : n = -1
            ReDim .Code(256)

            For i = 8592 To 8682
                n = n + 1 : .Code(n) = i
            Next

            ' 10132 sits between the two ranges; 91 + 1 + 39 + 2 codes give 133 entries, N = 132.
            n = n + 1 : .Code(n) = 10132

            For i = 10136 To 10174
                n = n + 1 : .Code(n) = i
            Next

            n = n + 1 : .Code(n) = 10548
            n = n + 1 : .Code(n) = 10549
            .N = n : ReDim Preserve .Code(.N)
        End With

        '8. Wingdings
        With AppGlobals.TextSettings.D(10)
            .FixedFontName = StringTable5.GetResourceId(28276) : n = -1
            ReDim .Code(256)
            ' Twelve codes from the range plus four singles give sixteen entries, N = 15.
            For i = 10005 To 10016
                n = n + 1 : .Code(n) = i
            Next

            n = n + 1 : .Code(n) = 10018
            n = n + 1 : .Code(n) = 10019
            n = n + 1 : .Code(n) = 10020
            n = n + 1 : .Code(n) = 10021
            .N = n : ReDim Preserve .Code(.N)
        End With

        '9. WIngdings 2
        With AppGlobals.TextSettings.D(11)
            .FixedFontName = StringTable5.GetResourceId(28276) : n = -1
            ReDim .Code(256)
            ' Entries total 1 + 8 + 1 + 27 + 1 = 38, so N = 37; 10017 is placed after 10032 even
            ' though it is lower, keeping append order.
            n = n + 1 : .Code(n) = 10022
            For i = 10025 To 10032
                n = n + 1 : .Code(n) = i
            Next

            n = n + 1 : .Code(n) = 10017
            For i = 10033 To 10059
                n = n + 1 : .Code(n) = i
            Next

            n = n + 1 : .Code(n) = 9784
            .N = n : ReDim Preserve .Code(.N)
        End With

        '10. Wingdings 3
        With AppGlobals.TextSettings.D(12)
            .FixedFontName = StringTable5.GetResourceId(28276) : n = -1
            ReDim .Code(256)

            ' A single range of 79 codes, so N = 78.
            For i = 9632 To 9710
                n = n + 1 : .Code(n) = i
            Next

            .N = n : ReDim Preserve .Code(.N)
        End With

        '11. Webdings
        With AppGlobals.TextSettings.D(13)
            .FixedFontName = StringTable5.GetResourceId(28276) : n = -1
            ReDim .Code(256)

            ' 112 plus 18 codes give 130 entries, N = 129.
            For i = 9728 To 9839
                n = n + 1 : .Code(n) = i
            Next

            For i = 9985 To 10002
                n = n + 1 : .Code(n) = i
            Next

            .N = n : ReDim Preserve .Code(.N)
        End With

        With AppGlobals.TextSettings.D(14)
            ' The last three groups share the same 0 to 255 run and differ only in the argument
            ' passed to StringTable5.GetResourceId, each distinct from the 28276 used above.
            .FixedFontName = StringTable5.GetResourceId(289922) : n = -1
            ReDim .Code(256)
            For i = 0 To 255
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With
        With AppGlobals.TextSettings.D(15)
            .FixedFontName = StringTable5.GetResourceId(289109) : n = -1
            ReDim .Code(256)
            For i = 0 To 255
                n = n + 1 : .Code(n) = i
            Next
            .N = n : ReDim Preserve .Code(.N)
        End With
        With AppGlobals.TextSettings.D(16)
            .FixedFontName = StringTable5.GetResourceId(289132) : n = -1
            ReDim .Code(256)
            For i = 0 To 255
                n = n + 1 : .Code(n) = i
            Next
            ' After this group, every index of D from 0 to 16 holds a Code array trimmed to
            ' exactly N + 1 entries.
            .N = n : ReDim Preserve .Code(.N)
        End With
    End Sub
End Module
End Namespace

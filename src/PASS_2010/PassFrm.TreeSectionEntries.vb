' Fills a tree branch with a fixed set of child entries chosen by a numeric category code.
' BuildTreeNodes switches on nType and, for each entry, calls AddTreeNode with an integer entry
' number, a caption fetched through StringTable5.GetResourceId, the parent node it was given and a
' shared local node variable. The entry numbers run from 1 to 123 and no number is passed twice
' anywhere in the method. Many resource ids, however, are reused across categories, so the entry
' number, not the caption, tells entries apart. Codes with no listed entries, and codes outside 1
' to 19, make no AddTreeNode call at all.
Imports System.Data.OleDb
Imports System.Object
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports TXTextControl
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' NodeIn is declared ByRef, but this method only forwards it to AddTreeNode and never assigns
    ''' it. Every entry added for a given nType therefore goes under the same parent.
    ''' </summary>
    Private Sub BuildTreeNodes(ByVal nType As Integer, ByRef NodeIn As TreeNode)

        ' One local variable is passed to every AddTreeNode call. This method never reads it
        ' afterwards, so whatever AddTreeNode leaves in it is not used here.
        Dim node As TreeNode
        ' There is no Case Else. An nType of 0, a negative value or a value above 19 matches
        ' nothing and returns without touching the tree.
        Select Case nType
            ' Category 1 adds entries 92 to 96, in ascending order and with five different
            ' captions.
            Case 1
                AddTreeNode(92, StringTable5.GetResourceId(147557), NodeIn, node)
                AddTreeNode(93, StringTable5.GetResourceId(147576), NodeIn, node)
                AddTreeNode(94, StringTable5.GetResourceId(147633), NodeIn, node)
                AddTreeNode(95, StringTable5.GetResourceId(147696), NodeIn, node)
                AddTreeNode(96, StringTable5.GetResourceId(147763), NodeIn, node)

            ' Category 2 adds entries 97 to 102. Its captions 143330, 80402 and 81190 reappear in
            ' categories 3, 5, 6, 9 and 16 under other entry numbers.
            Case 2
                AddTreeNode(97, StringTable5.GetResourceId(143330), NodeIn, node)
                AddTreeNode(98, StringTable5.GetResourceId(80402), NodeIn, node)
                AddTreeNode(99, StringTable5.GetResourceId(81190), NodeIn, node)
                AddTreeNode(100, StringTable5.GetResourceId(143626), NodeIn, node)
                AddTreeNode(101, StringTable5.GetResourceId(147822), NodeIn, node)
                AddTreeNode(102, StringTable5.GetResourceId(143696), NodeIn, node)

            ' Category 3 adds entries 65 to 70. It begins with the same caption id 143330 that
            ' category 2 uses for entry 97.
            Case 3
                AddTreeNode(65, StringTable5.GetResourceId(143330), NodeIn, node)
                AddTreeNode(66, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(67, StringTable5.GetResourceId(147902), NodeIn, node)
                AddTreeNode(68, StringTable5.GetResourceId(147949), NodeIn, node)
                AddTreeNode(69, StringTable5.GetResourceId(147994), NodeIn, node)
                AddTreeNode(70, StringTable5.GetResourceId(148055), NodeIn, node)

            ' Category 4 adds only entries 75 and 76.
            Case 4
                AddTreeNode(75, StringTable5.GetResourceId(148066), NodeIn, node)
                AddTreeNode(76, StringTable5.GetResourceId(148105), NodeIn, node)

            ' Categories 5, 6 and 9 share the same first two captions, 80402 then 81190, but each
            ' uses its own entry numbers. For example, caption 80402 is entry 103 here, 105 in
            ' category 6 and 108 in category 9.
            Case 5
                AddTreeNode(103, StringTable5.GetResourceId(80402), NodeIn, node)
                AddTreeNode(104, StringTable5.GetResourceId(81190), NodeIn, node)

            Case 6
                AddTreeNode(105, StringTable5.GetResourceId(80402), NodeIn, node)
                AddTreeNode(106, StringTable5.GetResourceId(81190), NodeIn, node)
                AddTreeNode(107, StringTable5.GetResourceId(143668), NodeIn, node)

            ' Category 7 is the largest list. Entries are passed in call order, not numeric order,
            ' so the sequence AddTreeNode receives begins 1, 2, 87, 3 and not 1, 2, 3, 87.
            Case 7
                AddTreeNode(1, StringTable5.GetResourceId(148144), NodeIn, node)
                AddTreeNode(2, StringTable5.GetResourceId(147859), NodeIn, node)
                ' Entries 87, 88, 89 and 90 all use caption 148161. Each one follows an entry
                ' using caption 147859 and comes before an entry using caption 148210, so the same
                ' three lookups form repeated runs in this list. Entry 90 is the exception: entry
                ' 19 (148504) comes before it instead.
                AddTreeNode(87, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(3, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(4, StringTable5.GetResourceId(147902), NodeIn, node)
                AddTreeNode(5, StringTable5.GetResourceId(148249), NodeIn, node)
                AddTreeNode(6, StringTable5.GetResourceId(148278), NodeIn, node)
                AddTreeNode(7, StringTable5.GetResourceId(148303), NodeIn, node)
                AddTreeNode(8, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(88, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(9, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(10, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(11, StringTable5.GetResourceId(147902), NodeIn, node)
                AddTreeNode(12, StringTable5.GetResourceId(148249), NodeIn, node)
                AddTreeNode(13, StringTable5.GetResourceId(148377), NodeIn, node)
                AddTreeNode(14, StringTable5.GetResourceId(148420), NodeIn, node)
                AddTreeNode(15, StringTable5.GetResourceId(148461), NodeIn, node)
                AddTreeNode(16, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(89, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(17, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(18, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(19, StringTable5.GetResourceId(148504), NodeIn, node)
                AddTreeNode(90, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(20, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(21, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(22, StringTable5.GetResourceId(148547), NodeIn, node)
                AddTreeNode(23, StringTable5.GetResourceId(148558), NodeIn, node)
                AddTreeNode(24, StringTable5.GetResourceId(148607), NodeIn, node)
                ' The numbering jumps here: entry 91 comes between 24 and 25, and entries 122 and
                ' 121 come later, between 25 and 26 and between 28 and 29. Moving a line changes
                ' the call order, not the entry number.
                AddTreeNode(91, StringTable5.GetResourceId(148656), NodeIn, node)
                AddTreeNode(25, StringTable5.GetResourceId(148709), NodeIn, node)
                AddTreeNode(122, StringTable5.GetResourceId(148734), NodeIn, node)
                AddTreeNode(26, StringTable5.GetResourceId(148775), NodeIn, node)
                AddTreeNode(27, StringTable5.GetResourceId(148812), NodeIn, node)
                AddTreeNode(28, StringTable5.GetResourceId(148833), NodeIn, node)
                AddTreeNode(121, StringTable5.GetResourceId(148870), NodeIn, node)
                AddTreeNode(29, StringTable5.GetResourceId(143685), NodeIn, node)

            ' Categories 8, 11, 13, 14, 15 and 18 are listed with no body. Those codes are
            ' accepted but add no children.
            Case 8

            Case 9
                AddTreeNode(108, StringTable5.GetResourceId(80402), NodeIn, node)
                AddTreeNode(109, StringTable5.GetResourceId(81190), NodeIn, node)
                AddTreeNode(110, StringTable5.GetResourceId(143668), NodeIn, node)

            ' Category 10 adds entries 111 to 114, reusing caption ids from categories 1 and 7,
            ' such as 147557, which category 1 uses for entry 92.
            Case 10
                AddTreeNode(111, StringTable5.GetResourceId(148144), NodeIn, node)
                AddTreeNode(112, StringTable5.GetResourceId(148278), NodeIn, node)
                AddTreeNode(113, StringTable5.GetResourceId(147557), NodeIn, node)
                AddTreeNode(114, StringTable5.GetResourceId(148905), NodeIn, node)

            Case 11

            ' Category 12 follows the same repeating pattern of captions 147859, 148161 and 148210
            ' as category 7, but with entry numbers 30 to 55 mixed with 85, 86, 123, 83, 84 and
            ' 120.
            Case 12
                AddTreeNode(30, StringTable5.GetResourceId(148926), NodeIn, node)
                AddTreeNode(31, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(85, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(32, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(33, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(34, StringTable5.GetResourceId(147902), NodeIn, node)
                AddTreeNode(35, StringTable5.GetResourceId(148955), NodeIn, node)
                AddTreeNode(36, StringTable5.GetResourceId(149000), NodeIn, node)
                AddTreeNode(37, StringTable5.GetResourceId(149063), NodeIn, node)
                AddTreeNode(38, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(39, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(40, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(41, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(42, StringTable5.GetResourceId(147902), NodeIn, node)
                AddTreeNode(43, StringTable5.GetResourceId(148377), NodeIn, node)
                AddTreeNode(44, StringTable5.GetResourceId(148420), NodeIn, node)
                AddTreeNode(45, StringTable5.GetResourceId(149118), NodeIn, node)
                AddTreeNode(46, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(47, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(48, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(49, StringTable5.GetResourceId(149171), NodeIn, node)
                AddTreeNode(50, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(86, StringTable5.GetResourceId(148161), NodeIn, node)
                AddTreeNode(51, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(52, StringTable5.GetResourceId(148346), NodeIn, node)
                AddTreeNode(53, StringTable5.GetResourceId(149244), NodeIn, node)
                ' Caption 148870 is used here as entry 123 and in category 7 as entry 121. Both
                ' lists end with caption 143685, as entries 55 and 29.
                AddTreeNode(123, StringTable5.GetResourceId(148870), NodeIn, node)
                AddTreeNode(83, StringTable5.GetResourceId(149305), NodeIn, node)
                AddTreeNode(84, StringTable5.GetResourceId(149326), NodeIn, node)
                AddTreeNode(120, StringTable5.GetResourceId(149337), NodeIn, node)
                AddTreeNode(54, StringTable5.GetResourceId(149376), NodeIn, node)
                AddTreeNode(55, StringTable5.GetResourceId(143685), NodeIn, node)

            Case 13

            Case 14

            Case 15

            ' Category 16 adds entries 115 to 119. Here caption 143576 comes between 80402 and
            ' 81190, and the list ends with 143668, which categories 6 and 9 also end with.
            Case 16
                AddTreeNode(115, StringTable5.GetResourceId(149415), NodeIn, node)
                AddTreeNode(116, StringTable5.GetResourceId(80402), NodeIn, node)
                AddTreeNode(117, StringTable5.GetResourceId(143576), NodeIn, node)
                AddTreeNode(118, StringTable5.GetResourceId(81190), NodeIn, node)
                AddTreeNode(119, StringTable5.GetResourceId(143668), NodeIn, node)

            ' Category 17 adds entries 56 to 64 in ascending order. Like categories 7 and 12, it
            ' ends with caption 143685.
            Case 17
                AddTreeNode(56, StringTable5.GetResourceId(149444), NodeIn, node)
                AddTreeNode(57, StringTable5.GetResourceId(149459), NodeIn, node)
                AddTreeNode(58, StringTable5.GetResourceId(149482), NodeIn, node)
                AddTreeNode(59, StringTable5.GetResourceId(149507), NodeIn, node)
                AddTreeNode(60, StringTable5.GetResourceId(148420), NodeIn, node)
                AddTreeNode(61, StringTable5.GetResourceId(148210), NodeIn, node)
                AddTreeNode(62, StringTable5.GetResourceId(149552), NodeIn, node)
                AddTreeNode(63, StringTable5.GetResourceId(149581), NodeIn, node)
                AddTreeNode(64, StringTable5.GetResourceId(143685), NodeIn, node)

            Case 18

            ' Category 19 mixes entries 71 to 73 with 81 and 82. Caption 147902 is used twice in
            ' this list, as entries 73 and 82.
            Case 19
                AddTreeNode(71, StringTable5.GetResourceId(143696), NodeIn, node)
                AddTreeNode(72, StringTable5.GetResourceId(147859), NodeIn, node)
                AddTreeNode(73, StringTable5.GetResourceId(147902), NodeIn, node)
                AddTreeNode(81, StringTable5.GetResourceId(149616), NodeIn, node)
                AddTreeNode(82, StringTable5.GetResourceId(147902), NodeIn, node)

        End Select

    End Sub


End Class
End Namespace

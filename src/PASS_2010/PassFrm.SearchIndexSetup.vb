' Builds a fixed, numbered table of page rows from resource strings, then loads a combo box with
' the sorted, distinct classification values those rows carry, minus a fixed set of excluded
' entries. The work runs in one order. _pageRows is reallocated and each slot from 1 to 305 is
' handed to FillPageRow. Each row's ClassificationArray is then read back into one growable
' buffer, sorted through SortRoutines, and added to ComboBox.Items with adjacent repeats dropped.
' Finally the excluded entries are removed. _pageRows and ComboBox are members shared with the
' rest of the partial PassFrm class, so other code sees the table and list this method leaves
' behind. With Option Strict Off, late-bound calls and implicit narrowing conversions are allowed
' throughout this class.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math
Imports System.Array
Imports TXTextControl
Imports Charting

Imports VB = Microsoft.VisualBasic
Namespace PASS_2010
Partial Public NotInheritable Class PassFrm
    Inherits Form
#Region "Methods"


    ''' <summary>
    ''' Rebuilds both the page-row table and the combo box list from scratch on every call. Rows
    ''' must be filled before the gathering loop reads their classifications. The sort must come
    ''' before the duplicate check, because that check only compares neighbours. The removals must
    ''' come after the adds, or the items to remove would not be there yet.
    ''' </summary>
    Private Sub PopulateFormControls()

        ' ReDim without Preserve discards whatever _pageRows held and allocates bounds 0 to
        ' AppGlobals.MaxRecords, with each element at its default value. Slot 0 is never filled
        ' here and both loops below start at 1, so the table is used one-based. MaxRecords must be
        ' at least 305, because the last call below writes slot 305 and a smaller bound would
        ' throw IndexOutOfRangeException there.
        ReDim _pageRows(AppGlobals.MaxRecords)

        ' The index of the element passed decides which row a resource lands in. The order of
        ' these calls is therefore the mapping from resource ids to row numbers, and swapping two
        ' lines swaps the content of those rows. Each call passes the row by element together with
        ' the value StringTable5.GetResourceId returns for the given id.
        Call FillPageRow(_pageRows(1), (StringTable5.GetResourceId(162126)))
        Call FillPageRow(_pageRows(2), (StringTable5.GetResourceId(162322)))
        Call FillPageRow(_pageRows(3), (StringTable5.GetResourceId(162536)))
        Call FillPageRow(_pageRows(4), (StringTable5.GetResourceId(162750)))
        Call FillPageRow(_pageRows(5), (StringTable5.GetResourceId(162942)))
        Call FillPageRow(_pageRows(6), (StringTable5.GetResourceId(163216)))
        Call FillPageRow(_pageRows(7), (StringTable5.GetResourceId(163584)))
        Call FillPageRow(_pageRows(8), (StringTable5.GetResourceId(163838)))
        Call FillPageRow(_pageRows(9), (StringTable5.GetResourceId(164170)))
        Call FillPageRow(_pageRows(10), (StringTable5.GetResourceId(164388)))
        Call FillPageRow(_pageRows(11), (StringTable5.GetResourceId(164762)))
        Call FillPageRow(_pageRows(12), (StringTable5.GetResourceId(165022)))
        Call FillPageRow(_pageRows(13), (StringTable5.GetResourceId(165564)))
        Call FillPageRow(_pageRows(14), (StringTable5.GetResourceId(166136)))
        Call FillPageRow(_pageRows(15), (StringTable5.GetResourceId(166516)))
        Call FillPageRow(_pageRows(16), (StringTable5.GetResourceId(166926)))
        Call FillPageRow(_pageRows(17), (StringTable5.GetResourceId(167316)))
        Call FillPageRow(_pageRows(18), (StringTable5.GetResourceId(167724)))
        Call FillPageRow(_pageRows(19), (StringTable5.GetResourceId(168350)))
        Call FillPageRow(_pageRows(20), (StringTable5.GetResourceId(168714)))
        Call FillPageRow(_pageRows(21), (StringTable5.GetResourceId(169106)))
        ' Row 22 is given the same resource id as row 17, so both rows are filled from the same
        ' resource argument.
        Call FillPageRow(_pageRows(22), (StringTable5.GetResourceId(167316)))
        Call FillPageRow(_pageRows(23), (StringTable5.GetResourceId(169572)))
        Call FillPageRow(_pageRows(24), (StringTable5.GetResourceId(170062)))
        Call FillPageRow(_pageRows(25), (StringTable5.GetResourceId(170562)))
        Call FillPageRow(_pageRows(26), (StringTable5.GetResourceId(170938)))
        Call FillPageRow(_pageRows(27), (StringTable5.GetResourceId(171310)))
        Call FillPageRow(_pageRows(28), (StringTable5.GetResourceId(171544)))
        Call FillPageRow(_pageRows(29), (StringTable5.GetResourceId(171744)))
        Call FillPageRow(_pageRows(30), (StringTable5.GetResourceId(171996)))
        Call FillPageRow(_pageRows(31), (StringTable5.GetResourceId(172186)))
        Call FillPageRow(_pageRows(32), (StringTable5.GetResourceId(172420)))
        Call FillPageRow(_pageRows(33), (StringTable5.GetResourceId(172596)))
        Call FillPageRow(_pageRows(34), (StringTable5.GetResourceId(172814)))
        Call FillPageRow(_pageRows(35), (StringTable5.GetResourceId(172980)))
        Call FillPageRow(_pageRows(36), (StringTable5.GetResourceId(173310)))
        ' Rows 36 and 37 share one resource id, as do rows 54 and 55 further down. Any
        ' classification value such pairs have in common shows up twice in the gathered buffer and
        ' is reduced to one entry by the compare pass after sorting.
        Call FillPageRow(_pageRows(37), (StringTable5.GetResourceId(173310)))
        Call FillPageRow(_pageRows(38), (StringTable5.GetResourceId(173898)))
        Call FillPageRow(_pageRows(39), (StringTable5.GetResourceId(174562)))
        Call FillPageRow(_pageRows(40), (StringTable5.GetResourceId(175246)))
        Call FillPageRow(_pageRows(41), (StringTable5.GetResourceId(175630)))
        Call FillPageRow(_pageRows(42), (StringTable5.GetResourceId(175820)))
        Call FillPageRow(_pageRows(43), (StringTable5.GetResourceId(176694)))
        Call FillPageRow(_pageRows(44), (StringTable5.GetResourceId(177326)))
        Call FillPageRow(_pageRows(45), (StringTable5.GetResourceId(177978)))
        Call FillPageRow(_pageRows(46), (StringTable5.GetResourceId(178610)))
        Call FillPageRow(_pageRows(47), (StringTable5.GetResourceId(179628)))
        Call FillPageRow(_pageRows(48), (StringTable5.GetResourceId(180588)))
        Call FillPageRow(_pageRows(49), (StringTable5.GetResourceId(181678)))
        Call FillPageRow(_pageRows(50), (StringTable5.GetResourceId(182732)))
        Call FillPageRow(_pageRows(51), (StringTable5.GetResourceId(183818)))
        Call FillPageRow(_pageRows(52), (StringTable5.GetResourceId(185060)))
        Call FillPageRow(_pageRows(53), (StringTable5.GetResourceId(186432)))
        Call FillPageRow(_pageRows(54), (StringTable5.GetResourceId(187834)))
        Call FillPageRow(_pageRows(55), (StringTable5.GetResourceId(187834)))
        Call FillPageRow(_pageRows(56), (StringTable5.GetResourceId(189056)))
        Call FillPageRow(_pageRows(57), (StringTable5.GetResourceId(190408)))
        Call FillPageRow(_pageRows(58), (StringTable5.GetResourceId(191790)))
        Call FillPageRow(_pageRows(59), (StringTable5.GetResourceId(192670)))
        Call FillPageRow(_pageRows(60), (StringTable5.GetResourceId(193568)))
        Call FillPageRow(_pageRows(61), (StringTable5.GetResourceId(194466)))
        Call FillPageRow(_pageRows(62), (StringTable5.GetResourceId(195342)))
        Call FillPageRow(_pageRows(63), (StringTable5.GetResourceId(195431)))
        Call FillPageRow(_pageRows(64), (StringTable5.GetResourceId(195861)))
        ' From row 65 to row 74, most rows are passed an empty string in place of a resource
        ' lookup. Their slots are still filled, so the numbering of later rows is unchanged and
        ' row 72 keeps its own resource.
        Call FillPageRow(_pageRows(65), "")
        Call FillPageRow(_pageRows(66), "")
        Call FillPageRow(_pageRows(67), "")
        Call FillPageRow(_pageRows(68), "")
        Call FillPageRow(_pageRows(69), "")
        Call FillPageRow(_pageRows(70), "")
        Call FillPageRow(_pageRows(71), "")
        Call FillPageRow(_pageRows(72), (StringTable5.GetResourceId(196257)))
        Call FillPageRow(_pageRows(73), "")
        Call FillPageRow(_pageRows(74), "")
        Call FillPageRow(_pageRows(75), (StringTable5.GetResourceId(196463)))

        ' Rows 76 to 106 are a continuous run that each receive an empty string. Removing these
        ' calls would leave those slots at their default from the ReDim rather than filled by
        ' FillPageRow.
        Call FillPageRow(_pageRows(76), "")
        Call FillPageRow(_pageRows(77), "")
        Call FillPageRow(_pageRows(78), "")
        Call FillPageRow(_pageRows(79), "")
        Call FillPageRow(_pageRows(80), "")
        Call FillPageRow(_pageRows(81), "")
        Call FillPageRow(_pageRows(82), "")
        Call FillPageRow(_pageRows(83), "")
        Call FillPageRow(_pageRows(84), "")
        Call FillPageRow(_pageRows(85), "")
        Call FillPageRow(_pageRows(86), "")
        Call FillPageRow(_pageRows(87), "")
        Call FillPageRow(_pageRows(88), "")
        Call FillPageRow(_pageRows(89), "")
        Call FillPageRow(_pageRows(90), "")
        Call FillPageRow(_pageRows(91), "")
        Call FillPageRow(_pageRows(92), "")
        Call FillPageRow(_pageRows(93), "")
        Call FillPageRow(_pageRows(94), "")
        Call FillPageRow(_pageRows(95), "")
        Call FillPageRow(_pageRows(96), "")
        Call FillPageRow(_pageRows(97), "")
        Call FillPageRow(_pageRows(98), "")
        Call FillPageRow(_pageRows(99), "")
        Call FillPageRow(_pageRows(100), "")
        Call FillPageRow(_pageRows(101), "")
        Call FillPageRow(_pageRows(102), "")
        Call FillPageRow(_pageRows(103), "")
        Call FillPageRow(_pageRows(104), "")
        Call FillPageRow(_pageRows(105), "")
        Call FillPageRow(_pageRows(106), "")
        Call FillPageRow(_pageRows(107), (StringTable5.GetResourceId(196671)))
        Call FillPageRow(_pageRows(108), "")
        Call FillPageRow(_pageRows(109), (StringTable5.GetResourceId(196873)))
        Call FillPageRow(_pageRows(110), (StringTable5.GetResourceId(197457)))
        Call FillPageRow(_pageRows(111), "")
        Call FillPageRow(_pageRows(112), "")
        Call FillPageRow(_pageRows(113), "")
        Call FillPageRow(_pageRows(114), (StringTable5.GetResourceId(198031)))
        Call FillPageRow(_pageRows(115), (StringTable5.GetResourceId(198387)))
        Call FillPageRow(_pageRows(116), "")
        Call FillPageRow(_pageRows(117), (StringTable5.GetResourceId(198947)))
        Call FillPageRow(_pageRows(118), "")
        Call FillPageRow(_pageRows(119), (StringTable5.GetResourceId(199199)))
        Call FillPageRow(_pageRows(120), (StringTable5.GetResourceId(199415)))
        Call FillPageRow(_pageRows(121), (StringTable5.GetResourceId(199663)))
        Call FillPageRow(_pageRows(122), (StringTable5.GetResourceId(199897)))
        Call FillPageRow(_pageRows(123), (StringTable5.GetResourceId(200071)))
        Call FillPageRow(_pageRows(124), (StringTable5.GetResourceId(200283)))
        Call FillPageRow(_pageRows(125), (StringTable5.GetResourceId(200605)))
        Call FillPageRow(_pageRows(126), "")
        Call FillPageRow(_pageRows(127), "")
        Call FillPageRow(_pageRows(128), (StringTable5.GetResourceId(200887)))
        Call FillPageRow(_pageRows(129), (StringTable5.GetResourceId(201071)))
        Call FillPageRow(_pageRows(130), "")
        Call FillPageRow(_pageRows(131), "")
        Call FillPageRow(_pageRows(132), (StringTable5.GetResourceId(201577)))
        Call FillPageRow(_pageRows(133), (StringTable5.GetResourceId(201987)))
        Call FillPageRow(_pageRows(134), (StringTable5.GetResourceId(202363)))
        Call FillPageRow(_pageRows(135), (StringTable5.GetResourceId(202909)))
        Call FillPageRow(_pageRows(136), "")
        Call FillPageRow(_pageRows(137), (StringTable5.GetResourceId(203085)))
        Call FillPageRow(_pageRows(138), (StringTable5.GetResourceId(203275)))
        Call FillPageRow(_pageRows(139), (StringTable5.GetResourceId(203583)))
        Call FillPageRow(_pageRows(140), (StringTable5.GetResourceId(204133)))
        Call FillPageRow(_pageRows(141), (StringTable5.GetResourceId(204741)))
        Call FillPageRow(_pageRows(142), (StringTable5.GetResourceId(205365)))
        Call FillPageRow(_pageRows(143), (StringTable5.GetResourceId(205593)))
        Call FillPageRow(_pageRows(144), (StringTable5.GetResourceId(205793)))
        Call FillPageRow(_pageRows(145), (StringTable5.GetResourceId(205967)))

        ' Row 146 is filled with the same resource id as row 145 just above it.
        Call FillPageRow(_pageRows(146), (StringTable5.GetResourceId(205967)))

        Call FillPageRow(_pageRows(147), (StringTable5.GetResourceId(206865)))
        Call FillPageRow(_pageRows(148), (StringTable5.GetResourceId(207855)))
        Call FillPageRow(_pageRows(149), (StringTable5.GetResourceId(208541)))

        Call FillPageRow(_pageRows(150), (StringTable5.GetResourceId(209219)))

        Call FillPageRow(_pageRows(151), (StringTable5.GetResourceId(209703)))

        Call FillPageRow(_pageRows(152), (StringTable5.GetResourceId(210337)))

        Call FillPageRow(_pageRows(153), (StringTable5.GetResourceId(211065)))

        Call FillPageRow(_pageRows(154), (StringTable5.GetResourceId(211837)))

        Call FillPageRow(_pageRows(155), (StringTable5.GetResourceId(212703)))

        Call FillPageRow(_pageRows(156), "")

        Call FillPageRow(_pageRows(157), (StringTable5.GetResourceId(213197)))

        Call FillPageRow(_pageRows(158), (StringTable5.GetResourceId(213799)))
        Call FillPageRow(_pageRows(159), (StringTable5.GetResourceId(214037)))
        Call FillPageRow(_pageRows(160), (StringTable5.GetResourceId(214253)))
        Call FillPageRow(_pageRows(161), (StringTable5.GetResourceId(214655)))
        Call FillPageRow(_pageRows(162), (StringTable5.GetResourceId(214965)))
        Call FillPageRow(_pageRows(163), (StringTable5.GetResourceId(215325)))
        Call FillPageRow(_pageRows(164), (StringTable5.GetResourceId(215519)))
        Call FillPageRow(_pageRows(165), (StringTable5.GetResourceId(215909)))
        Call FillPageRow(_pageRows(166), (StringTable5.GetResourceId(216365)))
        Call FillPageRow(_pageRows(167), (StringTable5.GetResourceId(217101)))
        Call FillPageRow(_pageRows(168), "")
        Call FillPageRow(_pageRows(169), (StringTable5.GetResourceId(217513)))
        Call FillPageRow(_pageRows(170), "")
        Call FillPageRow(_pageRows(171), "")
        Call FillPageRow(_pageRows(172), "")
        Call FillPageRow(_pageRows(173), "")
        Call FillPageRow(_pageRows(174), "")
        Call FillPageRow(_pageRows(175), "")
        Call FillPageRow(_pageRows(176), "")
        Call FillPageRow(_pageRows(177), "")
        Call FillPageRow(_pageRows(178), "")
        Call FillPageRow(_pageRows(179), "")
        Call FillPageRow(_pageRows(180), "")
        Call FillPageRow(_pageRows(181), (StringTable5.GetResourceId(217813)))
        Call FillPageRow(_pageRows(182), (StringTable5.GetResourceId(218135)))
        Call FillPageRow(_pageRows(183), (StringTable5.GetResourceId(218575)))
        Call FillPageRow(_pageRows(184), (StringTable5.GetResourceId(218833)))
        Call FillPageRow(_pageRows(185), (StringTable5.GetResourceId(219057)))
        Call FillPageRow(_pageRows(186), (StringTable5.GetResourceId(219445)))
        Call FillPageRow(_pageRows(187), (StringTable5.GetResourceId(219913)))
        Call FillPageRow(_pageRows(188), (StringTable5.GetResourceId(220289)))
        Call FillPageRow(_pageRows(189), (StringTable5.GetResourceId(220753)))
        Call FillPageRow(_pageRows(190), (StringTable5.GetResourceId(221411)))
        Call FillPageRow(_pageRows(191), (StringTable5.GetResourceId(221999)))
        Call FillPageRow(_pageRows(192), (StringTable5.GetResourceId(222567)))
        Call FillPageRow(_pageRows(193), (StringTable5.GetResourceId(223383)))
        Call FillPageRow(_pageRows(194), (StringTable5.GetResourceId(224021)))
        Call FillPageRow(_pageRows(195), (StringTable5.GetResourceId(224531)))
        Call FillPageRow(_pageRows(196), (StringTable5.GetResourceId(225227)))
        Call FillPageRow(_pageRows(197), (StringTable5.GetResourceId(226121)))
        Call FillPageRow(_pageRows(198), (StringTable5.GetResourceId(226889)))
        Call FillPageRow(_pageRows(199), (StringTable5.GetResourceId(227521)))
        Call FillPageRow(_pageRows(200), (StringTable5.GetResourceId(227677)))
        Call FillPageRow(_pageRows(201), (StringTable5.GetResourceId(228289)))
        Call FillPageRow(_pageRows(202), (StringTable5.GetResourceId(228905)))
        Call FillPageRow(_pageRows(203), (StringTable5.GetResourceId(229531)))
        Call FillPageRow(_pageRows(204), (StringTable5.GetResourceId(230173)))
        Call FillPageRow(_pageRows(205), (StringTable5.GetResourceId(230721)))
        Call FillPageRow(_pageRows(206), (StringTable5.GetResourceId(231607)))
        Call FillPageRow(_pageRows(207), (StringTable5.GetResourceId(232105)))
        ' Several rows from here to 231 reuse ids already given to rows 188 to 196. For example,
        ' 208 repeats 188, 211 repeats 189, 214 repeats 190 and 231 repeats 196, so each such pair
        ' is filled from the same resource argument.
        Call FillPageRow(_pageRows(208), (StringTable5.GetResourceId(220289)))
        Call FillPageRow(_pageRows(209), (StringTable5.GetResourceId(232739)))
        Call FillPageRow(_pageRows(210), (StringTable5.GetResourceId(233279)))
        Call FillPageRow(_pageRows(211), (StringTable5.GetResourceId(220753)))
        Call FillPageRow(_pageRows(212), (StringTable5.GetResourceId(233839)))
        Call FillPageRow(_pageRows(213), (StringTable5.GetResourceId(234573)))
        Call FillPageRow(_pageRows(214), (StringTable5.GetResourceId(221411)))
        Call FillPageRow(_pageRows(215), (StringTable5.GetResourceId(235327)))
        Call FillPageRow(_pageRows(216), (StringTable5.GetResourceId(235991)))
        Call FillPageRow(_pageRows(217), (StringTable5.GetResourceId(222567)))
        Call FillPageRow(_pageRows(218), (StringTable5.GetResourceId(236675)))
        Call FillPageRow(_pageRows(219), (StringTable5.GetResourceId(237621)))
        Call FillPageRow(_pageRows(220), (StringTable5.GetResourceId(221999)))
        Call FillPageRow(_pageRows(221), (StringTable5.GetResourceId(238597)))
        Call FillPageRow(_pageRows(222), (StringTable5.GetResourceId(239227)))
        Call FillPageRow(_pageRows(223), (StringTable5.GetResourceId(223383)))
        Call FillPageRow(_pageRows(224), (StringTable5.GetResourceId(239887)))
        Call FillPageRow(_pageRows(225), (StringTable5.GetResourceId(240587)))
        Call FillPageRow(_pageRows(226), (StringTable5.GetResourceId(241317)))
        Call FillPageRow(_pageRows(227), (StringTable5.GetResourceId(241883)))
        Call FillPageRow(_pageRows(228), (StringTable5.GetResourceId(242455)))
        Call FillPageRow(_pageRows(229), (StringTable5.GetResourceId(224531)))
        Call FillPageRow(_pageRows(230), (StringTable5.GetResourceId(243057)))
        Call FillPageRow(_pageRows(231), (StringTable5.GetResourceId(225227)))
        Call FillPageRow(_pageRows(232), (StringTable5.GetResourceId(243845)))
        Call FillPageRow(_pageRows(233), (StringTable5.GetResourceId(244831)))
        Call FillPageRow(_pageRows(234), (StringTable5.GetResourceId(245597)))
        Call FillPageRow(_pageRows(235), (StringTable5.GetResourceId(246455)))
        Call FillPageRow(_pageRows(236), (StringTable5.GetResourceId(246913)))
        Call FillPageRow(_pageRows(237), (StringTable5.GetResourceId(247501)))
        Call FillPageRow(_pageRows(238), (StringTable5.GetResourceId(247943)))
        Call FillPageRow(_pageRows(239), (StringTable5.GetResourceId(248515)))
        Call FillPageRow(_pageRows(240), (StringTable5.GetResourceId(248959)))
        Call FillPageRow(_pageRows(241), (StringTable5.GetResourceId(249563)))
        Call FillPageRow(_pageRows(242), (StringTable5.GetResourceId(250059)))
        Call FillPageRow(_pageRows(243), (StringTable5.GetResourceId(250695)))
        Call FillPageRow(_pageRows(244), (StringTable5.GetResourceId(251213)))
        Call FillPageRow(_pageRows(245), (StringTable5.GetResourceId(251863)))
        Call FillPageRow(_pageRows(246), (StringTable5.GetResourceId(252165)))
        Call FillPageRow(_pageRows(247), (StringTable5.GetResourceId(252679)))
        Call FillPageRow(_pageRows(248), (StringTable5.GetResourceId(253287)))
        Call FillPageRow(_pageRows(249), (StringTable5.GetResourceId(254015)))
        Call FillPageRow(_pageRows(250), (StringTable5.GetResourceId(254411)))
        Call FillPageRow(_pageRows(251), (StringTable5.GetResourceId(255103)))
        Call FillPageRow(_pageRows(252), (StringTable5.GetResourceId(255483)))
        Call FillPageRow(_pageRows(253), (StringTable5.GetResourceId(256075)))
        Call FillPageRow(_pageRows(254), (StringTable5.GetResourceId(256897)))
        Call FillPageRow(_pageRows(255), (StringTable5.GetResourceId(257371)))
        Call FillPageRow(_pageRows(256), (StringTable5.GetResourceId(257861)))
        Call FillPageRow(_pageRows(257), (StringTable5.GetResourceId(258471)))
        Call FillPageRow(_pageRows(258), (StringTable5.GetResourceId(259175)))
        Call FillPageRow(_pageRows(259), (StringTable5.GetResourceId(259905)))
        ' Rows 260 to 287 form another run that each receive an empty string, keeping the row
        ' numbers after them fixed.
        Call FillPageRow(_pageRows(260), "")
        Call FillPageRow(_pageRows(261), "")
        Call FillPageRow(_pageRows(262), "")
        Call FillPageRow(_pageRows(263), "")
        Call FillPageRow(_pageRows(264), "")
        Call FillPageRow(_pageRows(265), "")
        Call FillPageRow(_pageRows(266), "")
        Call FillPageRow(_pageRows(267), "")
        Call FillPageRow(_pageRows(268), "")
        Call FillPageRow(_pageRows(269), "")
        Call FillPageRow(_pageRows(270), "")
        Call FillPageRow(_pageRows(271), "")
        Call FillPageRow(_pageRows(272), "")
        Call FillPageRow(_pageRows(273), "")
        Call FillPageRow(_pageRows(274), "")
        Call FillPageRow(_pageRows(275), "")
        Call FillPageRow(_pageRows(276), "")
        Call FillPageRow(_pageRows(277), "")
        Call FillPageRow(_pageRows(278), "")
        Call FillPageRow(_pageRows(279), "")
        Call FillPageRow(_pageRows(280), "")
        Call FillPageRow(_pageRows(281), "")
        Call FillPageRow(_pageRows(282), "")
        Call FillPageRow(_pageRows(283), "")
        Call FillPageRow(_pageRows(284), "")
        Call FillPageRow(_pageRows(285), "")
        Call FillPageRow(_pageRows(286), "")
        Call FillPageRow(_pageRows(287), "")
        Call FillPageRow(_pageRows(288), (StringTable5.GetResourceId(260729)))
        Call FillPageRow(_pageRows(289), (StringTable5.GetResourceId(261055)))
        Call FillPageRow(_pageRows(290), "")
        Call FillPageRow(_pageRows(291), (StringTable5.GetResourceId(261661)))
        Call FillPageRow(_pageRows(292), (StringTable5.GetResourceId(262137)))
        Call FillPageRow(_pageRows(293), (StringTable5.GetResourceId(263175)))
        Call FillPageRow(_pageRows(294), "")
        Call FillPageRow(_pageRows(295), (StringTable5.GetResourceId(263999)))
        Call FillPageRow(_pageRows(296), (StringTable5.GetResourceId(264941)))
        Call FillPageRow(_pageRows(297), "")
        Call FillPageRow(_pageRows(298), "")
        Call FillPageRow(_pageRows(299), "")
        Call FillPageRow(_pageRows(300), "")
        Call FillPageRow(_pageRows(301), "")
        Call FillPageRow(_pageRows(302), "")
        Call FillPageRow(_pageRows(303), "")
        Call FillPageRow(_pageRows(304), "")
        ' Row 305 is the highest slot written, which sets the minimum value AppGlobals.MaxRecords
        ' may have.
        Call FillPageRow(_pageRows(305), (StringTable5.GetResourceId(265723)))

        ' rowIndex walks the table, valueIndex walks one row's classification array, and
        ' valueCount is both the number of values gathered so far and the next free slot in
        ' allValues.
        Dim rowIndex, valueIndex, valueCount As Integer
        ' The buffer starts with bounds 0 to 1000, that is 1001 slots, and is filled from slot 0
        ' upward.
        Dim allValues(1000) As String
        valueCount = 0
        ' Every row from 1 to MaxRecords must hold a non-Nothing ClassificationArray at this
        ' point, since reading Length on Nothing throws NullReferenceException.
        For rowIndex = 1 To AppGlobals.MaxRecords
            ' A row adds to the buffer only when its array has more than one element, because
            ' element 0 of every row is skipped below. An array with one element or none
            ' contributes nothing.
            If _pageRows(rowIndex).ClassificationArray.Length > 1 Then
                ' Starting at 1 leaves out element 0 of each row. For a row whose array is {x,
                ' "A", "B"}, only "A" and "B" are copied. Values keep row order here; the sort
                ' puts them in order later.
                For valueIndex = 1 To _pageRows(rowIndex).ClassificationArray.Length - 1
                    ' The value is written at the next free slot, and the count advances only
                    ' after the write, so slots 0 to valueCount - 1 always hold gathered values.
                    allValues(valueCount) = _pageRows(rowIndex).ClassificationArray(valueIndex)
                    valueCount = valueCount + 1
                    ' Growth happens when the next free index reaches the last slot, so that slot
                    ' is still empty at that moment. For example, after 1000 values the bounds go
                    ' from 0..1000 to 0..2001. The next growth comes at 2001 values and extends
                    ' the bounds to 0..3002.
                    If valueCount = allValues.Length - 1 Then
                        ' Preserve keeps the values already gathered in slots 0 to valueCount - 1.
                        ' Without it, the growth step would wipe the buffer.
                        ReDim Preserve allValues(allValues.Length + 1000)
                    End If
                Next valueIndex
            End If
        Next rowIndex

        ' The bound passed is the array's upper bound, not valueCount. So the sort is given the
        ' whole buffer, including any slots past the last gathered value that were never assigned.
        ' The compare loop relies on this call leaving equal values next to each other.
        Call SortRoutines.SortLateBoundArray(allValues.Length - 1, allValues)

        ' The loop starts at 1 so that each element can be compared with the one before it. Slot 0
        ' takes part only as a comparison for slot 1 and is never added itself.
        For rowIndex = 1 To allValues.Length - 1
            ' Because the buffer is sorted, equal values sit next to each other, so a value is
            ' added only when it differs from its predecessor. For example, with A, A, B, C, C in
            ' slots 0 to 4: slot 1 equals slot 0 and is skipped, B and C are added at slots 2 and
            ' 3, and slot 4 is skipped. This is also how values repeated across rows with shared
            ' resource ids end up listed once.
            If allValues(rowIndex) <> allValues(rowIndex - 1) Then
                ' The cast treats the form member named ComboBox as a WinForms ComboBox, and
                ' Items.Add appends in the sorted order produced above. Whatever the list already
                ' held before this call is not cleared here, so new items go after any existing
                ' ones.
                CType(ComboBox, ComboBox).Items.Add(allValues(rowIndex))
            End If
        Next rowIndex

        ' These removals take out specific resource values after the list is built, so those
        ' entries never appear even when some row's classifications contain them.
        ' ObjectCollection.Remove deletes the first matching item and does nothing if there is no
        ' match, so an id whose value was never added is harmless. The duplicate check above means
        ' at most one copy of each value is present to remove.
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265925))
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265932))
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265937))
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265944))
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265949))
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265954))
        ' This is the last of the seven exclusions. Each is independent, so adding or dropping one
        ' affects only that entry, and the order of the removals does not change the final list.
        CType(ComboBox, ComboBox).Items.Remove(StringTable5.GetResourceId(265965))

    End Sub
#End Region

End Class
End Namespace

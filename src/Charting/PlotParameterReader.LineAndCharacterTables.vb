' Fills two shared tables held in AppGlobals: DrawLegend builds 60 primary line formats in
' ColumnSettings, and BuildCharacterMap builds a list of 72 integer codes in LayoutSettings. Each
' routine first sets a count, then uses ReDim to size its arrays to that upper bound, then fills
' them from index 1, leaving element 0 unset. Because ReDim runs without Preserve, every call
' discards the previous contents and rebuilds the table from scratch.
Option Explicit On
Option Strict Off

Namespace Charting
Partial Module PlotParameterReader

	''' <summary>
	''' Sets PrimaryFormats slots 1 to 60 by calling PlotHelpers.InitLineFormat once per slot with
	''' five integers, a color and the slot to set. Slots 1-30 come from three colour loops and
	''' slots 31-60 are black variants written one by one.
	''' </summary>
	Public Sub DrawLegend()

		Dim ColorNo As Integer
		' Declared with upper bound 10, so it has 11 elements; element 0 is never set, and the
		' loops below read only indexes 1 to 10.
		Dim ColorList(10) As System.Drawing.Color
		With ColorList
			.SetValue(Color.Black,1)	
			.SetValue(Color.Gray,2)	
			.SetValue(Color.LightGray,3)	
			.SetValue(Color.Red,4)	
			.SetValue(Color.Orange,5)	
			.SetValue(Color.Yellow,6)	
			.SetValue(Color.Cyan,7)	
			.SetValue(Color.Green,8)	
			.SetValue(Color.Blue,9)	
			.SetValue(Color.Violet,10)	
		End With
		
		' These counts become the upper bounds in the ReDim calls below, so the arrays span 0..60
		' and 0..20. Every slot number written later, up to 60, must stay within PrimaryCount.
		AppGlobals.ColumnSettings.PrimaryCount = 60
		AppGlobals.ColumnSettings.SecondaryCount = 20
		AppGlobals.ColumnSettings.TertiaryCount = 20
		
		' ReDim without Preserve discards formats left by an earlier call. The secondary and
		' tertiary tables are sized here but are not filled in this routine.
		Redim AppGlobals.ColumnSettings.PrimaryFormats(AppGlobals.ColumnSettings.PrimaryCount)
		Redim AppGlobals.ColumnSettings.SecondaryFormats(AppGlobals.ColumnSettings.SecondaryCount)
		Redim AppGlobals.ColumnSettings.TertiaryFormats(AppGlobals.ColumnSettings.TertiaryCount)
		
		' Called only after the arrays are resized, and before any slot is set.
		RenderHelpers.FillLineTable()
		
		' ColorNo is not reset between the three loops, so it runs 1-10, then 11-20, then 21-30.
		' For example, the third loop's pass with ColorIndex 4 writes Red into slot 24 with a
		' fifth argument of 5.
		ColorNo = 0
		For ColorIndex As Integer = 1 To 10
			ColorNo = ColorNo + 1
				
				' First block: each of the ten colours with a fifth argument of 1.
				PlotHelpers.InitLineFormat( _
				 0, _
				 0, _
				 0, _
				 1, _
				 1, _
				 ColorList(ColorIndex), _
				 AppGlobals.ColumnSettings.PrimaryFormats(ColorNo))
				
		Next
		
		' Second block repeats the ten colours with a fifth argument of 3.
		For ColorIndex As Integer = 1 To 10
			ColorNo = ColorNo + 1
				
				PlotHelpers.InitLineFormat( _
				 0, _
				 0, _
				 0, _
				 1, _
				 3, _
				 ColorList(ColorIndex), _
				 AppGlobals.ColumnSettings.PrimaryFormats(ColorNo))
				
		Next
		
		' Third block repeats them with a fifth argument of 5.
		For ColorIndex As Integer = 1 To 10
			ColorNo = ColorNo + 1
				
				PlotHelpers.InitLineFormat( _
				 0, _
				 0, _
				 0, _
				 1, _
				 5, _
				 ColorList(ColorIndex), _
				 AppGlobals.ColumnSettings.PrimaryFormats(ColorNo))
				
		Next
		
		' From here on every slot is black and numbered by hand, continuing after the 30 slots
		' filled by the loops. Slots 31 and 32 differ from slot 1 only in the fourth argument, 11
		' and 7.
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 0, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(31))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 0, _
		 7, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(32))
		' Slots 33-37 keep the third argument at 0 and set the second argument to 2, 17, 37, 32
		' and 27 in turn. Slots 38-40 repeat 17, 37 and 32 with a fourth argument of 11.
		PlotHelpers.InitLineFormat( _
		 0, _
		 2, _
		 0, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(33))
		PlotHelpers.InitLineFormat( _
		 0, _
		 17, _
		 0, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(34))
		PlotHelpers.InitLineFormat( _
		 0, _
		 37, _
		 0, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(35))
		PlotHelpers.InitLineFormat( _
		 0, _
		 32, _
		 0, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(36))
		PlotHelpers.InitLineFormat( _
		 0, _
		 27, _
		 0, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(37))
		PlotHelpers.InitLineFormat( _
		 0, _
		 17, _
		 0, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(38))
		PlotHelpers.InitLineFormat( _
		 0, _
		 37, _
		 0, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(39))
		PlotHelpers.InitLineFormat( _
		 0, _
		 32, _
		 0, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(40))
		' Slots 41 and 42 change only the fourth argument, to 21 and 17.
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 0, _
		 21, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(41))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 0, _
		 17, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(42))
		' Slots 43-50 mirror slots 33-40 but put the varied value in the third argument instead of
		' the second.
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 2, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(43))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 17, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(44))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 37, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(45))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 32, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(46))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 27, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(47))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 17, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(48))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 37, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(49))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 32, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(50))
		' Slots 51 and 52 again change only the fourth argument, to 4 and 9.
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 0, _
		 4, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(51))
		PlotHelpers.InitLineFormat( _
		 0, _
		 0, _
		 0, _
		 9, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(52))
		' Slots 53-60 repeat the same value pattern with the second and third arguments set equal.
		PlotHelpers.InitLineFormat( _
		 0, _
		 2, _
		 2, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(53))
		PlotHelpers.InitLineFormat( _
		 0, _
		 17, _
		 17, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(54))
		PlotHelpers.InitLineFormat( _
		 0, _
		 37, _
		 37, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(55))
		PlotHelpers.InitLineFormat( _
		 0, _
		 32, _
		 32, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(56))
		PlotHelpers.InitLineFormat( _
		 0, _
		 27, _
		 27, _
		 1, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(57))
		PlotHelpers.InitLineFormat( _
		 0, _
		 17, _
		 17, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(58))
		PlotHelpers.InitLineFormat( _
		 0, _
		 37, _
		 37, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(59))
		' Slot 60 is the last index PrimaryFormats allows; adding another slot requires raising
		' PrimaryCount first.
		PlotHelpers.InitLineFormat( _
		 0, _
		 32, _
		 32, _
		 11, _
		 1, _
		 Color.Black, _
		 AppGlobals.ColumnSettings.PrimaryFormats(60))
		
		
	End Sub

	''' <summary>
	''' Builds the 72-entry integer list in LayoutSettings.Codes at positions 1 to 72. The order of
	''' the writes fixes each code's position, so inserting a value shifts every later index.
	''' </summary>
	Public Sub BuildCharacterMap()
		'Set upper bound of the List
		AppGlobals.LayoutSettings.CodeCount = 72
		
		'Redimension Array
		Redim AppGlobals.LayoutSettings.Codes(AppGlobals.LayoutSettings.CodeCount)
		
		'Fill the List with the items
		Dim ItemNumber As Integer
		' ItemNumber is incremented before each write, so the first code lands at index 1 and
		' index 0 keeps its default of 0.
		ItemNumber = 0
		ItemNumber = ItemNumber + 1
        ' Ten hand-listed negative codes fill items 1-10 in this order, with -2 placed last after
        ' -17.
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -1
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -3
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -4
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -5
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -6
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -12
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -13
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -15
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -17
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = -2
		
		' Adds -18 through -25 as items 11-18.
		For Counter As Integer = 18 To 25
			ItemNumber = ItemNumber + 1
            AppGlobals.LayoutSettings.Codes(ItemNumber) = Counter * -1
		Next
		' Eighteen literal codes follow as items 19-36; they are not in ascending order (10059
		' comes before 10056, and 9764 comes last).
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10016
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10019
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10020
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10028
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10033
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10045
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10047
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10059
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 10056
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9728
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9737
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9762
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9786    'smiley face
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9792    'Venus symbol
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9794    'Mars symbol
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9829
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9992
		ItemNumber = ItemNumber + 1
        AppGlobals.LayoutSettings.Codes(ItemNumber) = 9764
		
		' Items 37-62 hold the values 65 to 90, which as Unicode code points are the capital
		' letters A to Z.
		For Counter As Integer = 65 To 90
			ItemNumber = ItemNumber + 1
            AppGlobals.LayoutSettings.Codes(ItemNumber) = Counter
		Next
		
		' Items 63-72 hold 48 to 57, the digits 0 to 9. This ends exactly at CodeCount, so adding
		' any code requires raising CodeCount, or the write goes past the array's upper bound.
		For Counter As Integer = 48 To 57
			ItemNumber = ItemNumber + 1
            AppGlobals.LayoutSettings.Codes(ItemNumber) = Counter
		Next
		
	End Sub
	
End Module
End Namespace

' Sorts the current license code in AppGlobals.PageLayoutSettings into a license stage and, for
' time-limited stages, an expiry date, then passes control to RunDailyStep. The one method reads
' LicenseCode and, depending on the branch, RegisteredName, StartDate and AppGlobals.SelectedRow.
' It writes its results back into that same shared settings object as LicenseStage, ExpiryDate and
' IsValid rather than returning anything. IsValid is set True first and cleared only by the
' branches that need it, so its value is meaningful only after this method returns. Fixed expiry
' dates are stored as OLE Automation day numbers (Doubles), so any code comparing against
' ExpiryDate must use those units.
Namespace Charting
Partial Module LicenseChecker

    ''' <summary>
    ''' Maps LicenseCode to a stage with a single Select Case. The method takes no arguments, so its
    ''' inputs are whatever the shared settings and AppGlobals.SelectedRow hold when it is called.
    ''' The registered, permanent and invalid outcomes never write ExpiryDate, so a value left by an
    ''' earlier call survives a switch to one of those stages.
    ''' </summary>
    Public Sub PopulateMonthEnds()
        ' Optimistic default. Only the name mismatch, the trial branch and the unmatched branch
        ' clear it, so every other stage ends with IsValid True without setting it again. Moving
        ' this line below the Select would make every code look valid, including unknown ones.
        AppGlobals.PageLayoutSettings.IsValid = True
        ' Select Case checks the Case lists from top to bottom and runs only the first list that
        ' contains the code. A value that appears in more than one list therefore gets the
        ' earliest branch's stage and date, so check the earlier lists before adding a code.
        ' Matching is exact numeric equality with no ranges. Visual Basic types the literals above
        ' 2147483647 as Long, so only a LicenseCode that can hold such values can reach those
        ' branches.
        Select Case AppGlobals.PageLayoutSettings.LicenseCode
            ' This is the only code whose result also depends on the registered name. Every other
            ' branch decides from LicenseCode alone.
            Case 3131
                ' UCase upper-cases only RegisteredName, so the case the user typed doesn't
                ' matter. The resource string is compared exactly as GetResourceId returns it, so
                ' it can match only if it is itself all upper case. Surrounding spaces are not
                ' trimmed, so a stray blank in the name fails the check. If GetResourceId throws,
                ' the exception leaves this method before RunDailyStep is reached.
                If UCase(AppGlobals.PageLayoutSettings.RegisteredName) = StringTable5.GetResourceId(326092) Then
                    ' A registered code gets no expiry written here, and IsValid keeps the True
                    ' set at the top.
                    AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.Registered
                Else
                    ' A correct code paired with the wrong name ends in exactly the same state as
                    ' an unknown code: stage Invalid with IsValid cleared.
                    AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.Invalid
                    AppGlobals.PageLayoutSettings.IsValid = False
                End If
            ' Codes in this list map to the permanent stage. The list order has no effect, only
            ' membership.
            Case 2865479583, 2534685765, 2365456856, 2865458765, 2354678546, 2653545875, 2886457956, 2345876854, 2648759354, 2378654568, 2864579535, 2378965498, 2345678564, 2345786589, 2465879535, 2656478549, 2727568489, 2346785457, 2346859568, 2457874965, 2864578587, 2645878484, 2454878787, 2376849599, 2457858688, 2776684594, 2857684865, 2437586945, 2435768999, 2537864598
                ' Permanent leaves ExpiryDate and the initial IsValid True untouched, so nothing
                ' in this method ever gives this stage an end date.
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.Permanent
            ' Trial codes, including the short literal 11 alongside the ten-digit ones. Unlike
            ' every other timed branch, the expiry here is computed from StartDate rather than
            ' fixed.
            Case 11, 9456585468, 9883347468, 9662484757, 9567538642, 9846532756, 9843526788, 9253468576, 9865324756, 9864325796, 9288466745, 9683255748, 9599648753, 9865324578, 9764326854, 9544228783, 9685324757, 9586235487, 9865485584, 9685324576, 9865335478, 9652338877, 9464685525, 9228523697, 9685454875, 9532456448, 9329964878, 9864325745, 9632646457, 9357848575, 9523532644
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.Trial
                ' The window counts StartDate as its first day and is SelectedRow days long, so
                ' one day is subtracted. For example, a StartDate of 40543 with SelectedRow 30
                ' gives 40543 + 30 - 1 = 40572. With SelectedRow 1 the expiry equals StartDate
                ' itself, and with 0 it falls one day before. The result is in whatever units
                ' StartDate holds, which must match the day numbers the fixed branches store.
                AppGlobals.PageLayoutSettings.ExpiryDate = AppGlobals.PageLayoutSettings.StartDate + AppGlobals.SelectedRow - 1
                ' A trial ends with IsValid False even though its stage is not Invalid. Code that
                ' checks only IsValid therefore treats a trial like a rejected code, and
                ' LicenseStage is what separates the two. This method never reads the current
                ' date, so deciding whether the trial has run out happens elsewhere.
                AppGlobals.PageLayoutSettings.IsValid = False
            ' YearEnd lists: every code in a list shares one fixed year-end expiry, and IsValid
            ' stays True. Because the current date is never checked here, a code whose year has
            ' passed still leaves this method marked valid.
            Case 9686784532, 9537864524, 9865657545, 9865657545, 9656784585, 9356878458, 9857556842, 9563244578, 9865455454, 9868645327, 9854675342, 9865498978, 9253468578, 9564784568, 9354545687
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' ToOADate turns the Date from DateSerial into a Double count of days in OLE
                ' Automation form, the unit every fixed branch stores. This DateSerial becomes
                ' 40543.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2010, 12, 31).ToOADate
            ' Same stage as the branch above. Only which list a code sits in decides its expiry
            ' year.
            Case 7546865465, 7845959868, 7485456485, 7485458254, 7465234565, 7577456854, 7458465237, 7456482545, 7356545648, 7485256589, 7568458325, 7486586525, 7486569852, 7458652335, 7485855868
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' Each following year-end adds that year's length to the previous value: 40543 +
                ' 365 = 40908.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 12, 31).ToOADate
            Case 6352345478, 6532457898, 6523458754, 6953654682, 6854758946, 6352846799, 6856342795, 6835246857, 6653452857, 6754774897, 6325846795, 6523458746, 6879854585, 6852347985, 6542357898
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' This year has 366 days, so the value moves on by 366 to 41274.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 12, 31).ToOADate
            Case 3458765899, 3245678545, 3245685478, 3245685785, 3425678545, 3545786588, 3246585788, 3245658754, 3265789453, 3233659788, 3246578585, 3246587584, 3264585758, 3264572343, 3575868688, 3475686784, 3235689878, 3565754878, 3768954826, 3534686798, 3235386598, 3577568678, 3458678985, 3254685789, 3564585798, 3252452525, 3675845652, 3784875645, 3465857894, 3465254857
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' 41274 + 365 = 41639.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 12, 31).ToOADate
            Case 4768456875, 4857535648, 4658258796, 4567852585, 4369868575, 4657885256, 4352658578, 4525856356, 4578457896, 4525876895, 4256387585, 4529687854, 4523687584, 4586758326, 4257865865, 4523565875, 4256987895, 4523567854, 4253578548, 4352658575, 4352878548, 4358968575, 4754575485, 4986589685, 4523565235, 4287387264, 4625378956, 4562225687, 4366985258, 4775336892
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' 41639 + 365 = 42004.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 12, 31).ToOADate
            Case 5324687856, 5623564567, 5786985458, 5234658754, 5324789688, 5236878485, 5238695487, 5234876595, 5235687985, 5324678598, 5324678958, 5423687958, 5324678958, 5432656447, 5234564685, 5789457874, 5324654785, 5326456785, 5369878745, 5645646788, 5326564875, 5645678972, 5369789898, 5368485878, 5646565787, 5623568978, 5324785848, 5623895689, 5647858457, 5234237854
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' 42004 + 365 = 42369.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 12, 31).ToOADate
            Case 6457858459, 6352457845, 6958745874, 6325784875, 6523587848, 6532457845, 6584578454, 6325454657, 6235784845, 6523565457, 6985645678, 6523545678, 6324567845, 6578945874, 6587848578, 6859457845, 6325478458, 6894578452, 6325874584, 6985235458, 6523554874, 6235858748, 6523545784, 6985235478, 6852345784, 6523578457, 6852345258, 6854578458, 6589857485, 6325854874
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' Leap year again, so 42369 + 366 = 42735.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 12, 31).ToOADate
            Case 7458465852, 7486532595, 7568421395, 7457548459, 7546586568, 7545682456, 7325468547, 7465865465, 7535686455, 7458856935, 7432568584, 7456825645, 7456852568, 7456852546, 7423568954, 7485965852, 7458525635, 7458365456, 7985898997, 7856532565, 7423698789, 7423698778, 7465825896, 7948653256, 7468985258, 7869352468, 7498598632, 7489656325, 7489698463, 7485965324
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' 42735 + 365 = 43100.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 12, 31).ToOADate
            Case 8645874582, 8635246979, 8646523568, 8356457548, 8326545788, 8356545758, 8532654587, 8523564575, 8352645678, 8324675223, 8356256457, 8356745845, 8564523567, 8326457849, 8989645752, 8623549789, 8326457845, 8324658749, 8523467979, 8546327986, 8568452379, 8532645745, 8654682354, 8643265467, 8532363236, 8479785456, 8235468574, 8563245675, 8563545794, 8446635236
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.YearEnd
                ' 43100 + 365 = 43465, the last year-end value in the table.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 12, 31).ToOADate
            ' MonthEnd lists: each maps a few codes to the last day of one month. Apart from the
            ' date, every one of these branches makes the same two writes and leaves IsValid True.
            Case 9453265645, 9863245784, 9685345477, 9568656878, 9234678525
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' DateSerial(2010, 9, 30) gives 40451, which is 92 days (31 + 30 + 31) before the
                ' year-end value 40543.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2010, 9, 30).ToOADate
            Case 9635247845, 9685342784, 9553386778, 9832645758, 9323232656
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 40543 - 31 = 40512.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2010, 11, 30).ToOADate
            Case 9754824447, 9553286784, 9334887652, 9687744223, 9475882353
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' This is the same number, 40543, as the first YearEnd branch. The two branches
                ' differ only in the LicenseStage they record.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2010, 12, 31).ToOADate
            Case 7468546855, 7485584685, 7894566545, 7864523534, 7645256384
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 40543 + 31 = 40574.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 1, 31).ToOADate
            Case 7234568569, 7665548858, 7468598599, 7423568645, 7645825468
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' This year has no 29 February, so day 28 is the month end: 40574 + 28 = 40602.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 2, 28).ToOADate
            Case 7485235645, 7458645852, 7553353556, 7453525658, 7685946532
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 3, 31).ToOADate
            Case 7965352856, 7985432568, 7468523658, 7986565622, 7985644223
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' Months of 30 days use day 30. DateSerial would roll a day 31 into the next month
                ' rather than reject it.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 4, 30).ToOADate
            Case 7885685265, 7335256859, 7665852345, 7448522235, 7888568256
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 5, 31).ToOADate
            Case 7555685254, 7435268592, 7558468525, 7998225645, 7997785458
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 6, 30).ToOADate
            Case 7995566878, 7223355456, 7735226568, 7743685299, 7522399688
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 7, 31).ToOADate
            Case 7224435698, 7568665235, 7482256898, 7553386948, 7452585689
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 8, 31).ToOADate
            Case 7448526853, 7226885359, 7532864958, 7527768535, 7532268899
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 9, 30).ToOADate
            Case 7258369865, 7482535569, 7558522369, 7442533869, 7254635289
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 10, 31).ToOADate
            Case 7486323265, 7659865983, 7653298546, 7352468554, 7352468585
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 11, 30).ToOADate
            Case 7365245868, 7243524522, 7668599583, 7352685898, 7685355688
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2011, 12, 31).ToOADate
            ' DateSerial(2012, 1, 31) gives 40908 + 31 = 40939.
            Case 6778485575, 6852355798, 6857458233
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 1, 31).ToOADate
            Case 6335648758, 6825535357, 6588582533
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' DateSerial rolls an out-of-range day into the following month, so a 29 in a
                ' common year silently becomes 1 March. Only the leap years use 29 here. This
                ' value is 40939 + 29 = 40968.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 2, 29).ToOADate
            Case 6885237757, 6859698899, 6935325867
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 3, 31).ToOADate
            Case 6958352568, 6853472586, 6853475825
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 4, 30).ToOADate
            Case 6523785484, 6328875487, 6895899878
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 5, 31).ToOADate
            Case 6325487578, 6853245789, 6524438777
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 6, 30).ToOADate
            Case 655524887, 69998532457, 6327586985
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 7, 31).ToOADate
            Case 6596874582, 6337584875, 6253784587
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 8, 31).ToOADate
            Case 6237845959, 6578423358, 6875483325
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 9, 30).ToOADate
            Case 6775448877, 6899342557, 6225378458
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 10, 31).ToOADate
            Case 6995832457, 6335245878, 6223545784
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 11, 30).ToOADate
            Case 6225588773, 6637748578, 6748852554
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 41274, the same number as the matching YearEnd branch.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2012, 12, 31).ToOADate
            Case 3577846588, 3265788995, 3445577862
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 41274 + 31 = 41305.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 1, 31).ToOADate
            Case 3557844857, 3545878745, 3688774588
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' Common-year February again: 41305 + 28 = 41333.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 2, 28).ToOADate
            Case 3588746586, 3244578864, 3857699845
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 3, 31).ToOADate
            Case 3244578778, 3684758845, 3968457845
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 4, 30).ToOADate
            Case 3285645878, 3586458745, 3752465877
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 5, 31).ToOADate
            Case 3778458768, 3568789987, 3477858869
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 6, 30).ToOADate
            Case 3265878485, 3968646987, 3758648995
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 7, 31).ToOADate
            Case 3425786458, 3658956457, 3768548699
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 8, 31).ToOADate
            Case 3458784845, 3626268787, 3949478584
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 9, 30).ToOADate
            Case 3979784586, 3767684845, 3754845785
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 10, 31).ToOADate
            Case 3786458787, 3484859598, 3272754899
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 11, 30).ToOADate
            Case 3575798984, 3275868588, 3427586868
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 41639, equal to the year-end value for the same year.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2013, 12, 31).ToOADate
            Case 4338567784, 4356887784, 4286998645
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 41639 + 31 = 41670.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 1, 31).ToOADate
            Case 4758868585, 4325686588, 4689785822
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 2, 28).ToOADate
            Case 4685353277, 4575786525, 4959586258
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 3, 31).ToOADate
            Case 4656587575, 4327865985, 4223355877
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 4, 30).ToOADate
            Case 4685725457, 4684887424, 4356799822
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 5, 31).ToOADate
            Case 4999857657, 4285858275, 4233265687
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 6, 30).ToOADate
            Case 4744758255, 4357535795, 4685237598
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 7, 31).ToOADate
            Case 4257685325, 4356257845, 4949865237
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 8, 31).ToOADate
            Case 4865725356, 4523687594, 4532565687
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 9, 30).ToOADate
            Case 4523678959, 4532365879, 4725376858
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 10, 31).ToOADate
            Case 4369638676, 4852358778, 4865265689
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 11, 30).ToOADate
            Case 3575798984, 3275868588, 3427586868
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 42004, matching the year-end branch for the same year.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2014, 12, 31).ToOADate
            Case 5586784587, 5244768595, 5832564578
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 42004 + 31 = 42035.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 1, 31).ToOADate
            Case 5689856457, 5237846852, 5967482585
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 2, 28).ToOADate
            Case 5755468532, 5754865235, 5468523545
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 3, 31).ToOADate
            Case 5847452586, 5567784868, 5468523568
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 4, 30).ToOADate
            Case 5468525654, 5464678452, 5825852467
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 5, 31).ToOADate
            Case 5684679745, 5256456253, 5323562356
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 6, 30).ToOADate
            Case 5895689856, 5457845784, 5258525758
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 7, 31).ToOADate
            Case 5235689547, 5852345687, 5468523468
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 8, 31).ToOADate
            Case 5784685678, 5448776852, 5586633254
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 9, 30).ToOADate
            Case 5578487985, 5223784498, 5375584685
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 10, 31).ToOADate
            Case 5243467974, 5864868457, 5865468784
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 11, 30).ToOADate
            Case 5234468525, 5879874562, 5434582789
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2015, 12, 31).ToOADate
            Case 6857948525, 6774852534, 6852359987
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 42369 + 31 = 42400.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 1, 31).ToOADate
            Case 6845785235, 6585253478, 6935698935
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' Leap-year February: 42400 + 29 = 42429.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 2, 29).ToOADate
            Case 6798542357, 6897845832, 6754998332
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 3, 31).ToOADate
            Case 6224478438, 6758439248, 6889824335
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 4, 30).ToOADate
            Case 6798585254, 6789878878, 6323632663
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 5, 31).ToOADate
            Case 6459459595, 6785257484, 6784563254
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 6, 30).ToOADate
            Case 6897832745, 6784592235, 6784598525
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 7, 31).ToOADate
            Case 6784532564, 6978423585, 6885344744
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 8, 31).ToOADate
            Case 6952337848, 6852354587, 6784589885
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 9, 30).ToOADate
            Case 6788345257, 6859595874, 6325748578
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 10, 31).ToOADate
            Case 6985234587, 6773883324, 6958525648
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 11, 30).ToOADate
            Case 6832595478, 6853737394, 6956683359
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 42735, equal to the year-end value for the same year.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2016, 12, 31).ToOADate
            Case 7463325648, 7958685956, 7352453252
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 42735 + 31 = 42766.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 1, 31).ToOADate
            Case 7485632568, 7458632598, 7546852345
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 2, 28).ToOADate
            Case 7535689586, 7536892225, 7335758577
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 3, 31).ToOADate
            Case 7485963258, 7846852353, 7546852598
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 4, 30).ToOADate
            Case 7565623432, 7486598654, 7868456552
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 5, 31).ToOADate
            Case 7748465257, 7485684588, 7452356845
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 6, 30).ToOADate
            Case 7485236859, 7458485823, 7456853254
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 7, 31).ToOADate
            Case 7477898568, 7485848774, 7336565256
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 8, 31).ToOADate
            Case 7977858452, 7223365894, 7485256854
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 9, 30).ToOADate
            Case 7475224677, 7468523569, 7586482563
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 10, 31).ToOADate
            Case 7498562356, 7533866889, 7452585635
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 11, 30).ToOADate
            Case 7458525545, 7877998653, 7586233545
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2017, 12, 31).ToOADate
            Case 8675899875, 8953265785, 8544766235
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 43100 + 31 = 43131.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 1, 31).ToOADate
            Case 8582568659, 8352687898, 8235326325
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' Day 28 because this February is in a common year: 43131 + 28 = 43159.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 2, 28).ToOADate
            Case 8563732356, 8465235784, 8652397663
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 3, 31).ToOADate
            Case 8523697467, 8635297468, 8647523595
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 4, 30).ToOADate
            Case 8645755963, 8623358879, 8645784585
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 5, 31).ToOADate
            Case 8532675823, 8645235645, 8632595475
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 6, 30).ToOADate
            Case 8535647586, 8546723564, 8699599774
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 7, 31).ToOADate
            Case 8334667557, 8955876487, 8523667477
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 8, 31).ToOADate
            Case 8997559696, 8322622455, 8455755632
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 9, 30).ToOADate
            Case 8655996745, 8234657955, 8346997255
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 10, 31).ToOADate
            Case 8957649987, 8346525987, 8642552525
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 11, 30).ToOADate
            Case 8457858985, 8787758234, 8796869694
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.MonthEnd
                ' 43465 is the latest fixed ExpiryDate any branch assigns. Only the trial branch
                ' can produce a later one, by computing it.
                AppGlobals.PageLayoutSettings.ExpiryDate = DateSerial(2018, 12, 31).ToOADate
            ' Reached by any code that appears in no list, including zero or a negative value. The
            ' name-mismatch path above ends in this same state.
            Case Else
                ' Like the other non-timed outcomes, ExpiryDate is left as it was.
                AppGlobals.PageLayoutSettings.LicenseStage = Codes.Stage.Invalid
                ' This overrides the True set at the top. The flag therefore reflects the current
                ' code even if an earlier call had left it True.
                AppGlobals.PageLayoutSettings.IsValid = False
        End Select
        ' Runs after every branch, valid or not, because no branch exits early. It sees the
        ' freshly written LicenseStage, ExpiryDate and IsValid, so whatever it does also happens
        ' for invalid codes.
        RunDailyStep()
    End Sub
End Module
End Namespace

' Loads the probability calculator's distribution definitions from a text resource embedded in the
' executing assembly into the shared AppGlobals.ProbCalcTypes table. LoadCalcTable reads the
' resource as blocks: a slash-separated header line, then a distribution name line, then tagged
' parameter lines up to a blank line. It hands each parameter line to AddParameterLine, which
' appends it to the matching label or value arrays of that type.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Charting
Namespace PASS_2010
Partial Public Class ProbCalcFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If the resource is missing, nothing is loaded and ProbLimit, ProbCount and the type table
    ''' are left unchanged.
    ''' </summary>
    Private Sub LoadCalcTable()

        Dim tstring As String
        Dim tstuff() As String
        Dim tnum As Integer
        Dim myAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim tstream As Stream = myAsm.GetManifestResourceStream("PASSNCSSManual_PASS_2008.ProbCalcParms.txt")
        ReDim tstuff(0)
        If Not tstream Is Nothing Then
            Dim r As StreamReader = New StreamReader(tstream)

            AppGlobals.ProbLimit = 16

            ' Slots 1 to 16 are reset before reading, so any slot the file never names stays in
            ' its reset state, and each index in the file must fall in that range.
            Call ResetProbTypes(1, AppGlobals.ProbLimit, AppGlobals.ProbCalcTypes)
            Do While r.EndOfStream = False
                tstring = r.ReadLine
                If Len(tstring) <> 0 Then
                    tnum = TextUtilities.SplitByAnyChar(tstring, "/", tstuff)
                    ' The split's return value is discarded; element 1 of the header becomes the
                    ' slot index and element 2 the help id.
                    tnum = CInt(tstuff(1))

                    AppGlobals.ProbCalcTypes(tnum).HelpId = CInt(tstuff(2))
                    tstring = r.ReadLine
                    AppGlobals.ProbCalcTypes(tnum).DistName = tstring

                    ' The blank line that ends a block is also passed to AddParameterLine, which
                    ' returns at once.
                    Do While Len(tstring) <> 0 And Not r.EndOfStream
                        tstring = r.ReadLine
                        Call AddParameterLine(tstring, AppGlobals.ProbCalcTypes(tnum))
                    Loop
                End If
            Loop

            AppGlobals.ProbCount = 1
            r.Close()
            r.Dispose()
            tstream.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' The tag is the first four characters, uppercased, and the remainder is the payload.
    ''' </summary>
    Private Sub AddParameterLine(ByVal passtuff As String, ByRef atype As ProbCalcType)

        Dim subtuff(0) As String
        Dim templabel As String

        If Len(passtuff) = 0 Then Exit Sub

        templabel = UCase(Strings.Left(passtuff, 4))
        passtuff = Strings.Right(passtuff, Len(passtuff) - 4)
        Select Case templabel
            Case "DP: "
                atype.NumDistParms = atype.NumDistParms + 1
                Dim tdum0 As Integer
                tdum0 = TextUtilities.SplitByAnyChar(passtuff, "/", subtuff)
                ' The count is raised first and ReDim Preserve keeps earlier entries, so the
                ' arrays fill from index 1 and slot 0 stays unused.
                ReDim Preserve atype.DistParmLabel(atype.NumDistParms)
                ReDim Preserve atype.DistParmValue(atype.NumDistParms)
                atype.DistParmLabel(atype.NumDistParms) = Trim(subtuff(1))
                ' Val stops at the first non-numeric character, so "2.5x" is stored as "2.5" and
                ' "abc" as "0".
                atype.DistParmValue(atype.NumDistParms) = CStr(Val(subtuff(2)))
            Case "RIN:"
                atype.NumRegInputs = atype.NumRegInputs + 1
                Dim tdum0 As Integer
                tdum0 = TextUtilities.SplitByAnyChar(passtuff, "/", subtuff)
                ReDim Preserve atype.RegInLabel(atype.NumRegInputs)
                ReDim Preserve atype.RegInValue(atype.NumRegInputs)
                atype.RegInLabel(atype.NumRegInputs) = Trim(subtuff(1))
                atype.RegInValue(atype.NumRegInputs) = CStr(Val(subtuff(2)))
            ' Output lines carry only a label and no value.
            Case "ROUT"
                atype.NumRegOutputs = atype.NumRegOutputs + 1
                ReDim Preserve atype.RegOutLabel(atype.NumRegOutputs)
                atype.RegOutLabel(atype.NumRegOutputs) = Trim(passtuff)
            Case "IIN:"
                atype.NumInvInputs = atype.NumInvInputs + 1
                Dim tdum0 As Integer
                tdum0 = TextUtilities.SplitByAnyChar(passtuff, "/", subtuff)
                ReDim Preserve atype.InvInLabel(atype.NumInvInputs)
                ReDim Preserve atype.InvInValue(atype.NumInvInputs)
                atype.InvInLabel(atype.NumInvInputs) = Trim(subtuff(1))
                atype.InvInValue(atype.NumInvInputs) = CStr(Val(subtuff(2)))
            Case "IOUT"
                atype.NumInvOutputs = atype.NumInvOutputs + 1
                ReDim Preserve atype.InvOutLabel(atype.NumInvOutputs)
                atype.InvOutLabel(atype.NumInvOutputs) = Trim(passtuff)
        End Select

    End Sub

End Class
End Namespace

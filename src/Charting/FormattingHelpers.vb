Option Strict Off
Option Explicit On
Namespace Charting
Module FormattingHelpers
	
	''' <summary>
	''' The function returns either formatted text or the value itself, so callers get an Object.
	''' </summary>
	Function FormatValue(ByRef deVar1 As Object, ByRef deVar2 As String, ByVal dcId As SpreadDefaults.ValueKind) As Object
        ' 23/05/2018 ' 02:59:25
        ' La funcion normaliza el dato utilizado en presentacion
        ' de informacion al usuario.
        ' Parametros
        ' deVar1   : Dato a presentar.
        ' deVar2   : Caracteres de formato para el dato
        ' dcId     : Tipo de dato a normalizar.
        ' Retorna.
        ' Object   : Normalizado
        '==================================================================
        Dim deVar As Object '<--- Creo una instancia de trabajo. 
        Dim dblVal As Double '<--- Valor numerico del dato.
        Dim iErr As Integer '<--- Resultado de la conversion.

        ' An empty format returns the value unchanged for every kind, dates included.
        Select Case Len(deVar2)
            Case Is <= 0     '<--- Tamano igual a cero.
                deVar = deVar1
                Return deVar
        End Select

        ' Kinds other than Text, Number and Date leave deVar unset, so Nothing is returned.
        Select Case dcId '<--- Determino tipo de dato [Case].
            Case SpreadDefaults.ValueKind.Text, _
                 SpreadDefaults.ValueKind.Number
                '<---Identifica el valor como numero.
                If IsNumeric(deVar1) Then
                    ' Text values that pass IsNumeric are formatted as numbers too, so "007" loses
                    ' its leading zeros.
                    SpecialFunctions.ToDoubleOrZero(deVar1, dblVal, iErr)
                    deVar = FormatNumeric(dblVal, deVar2)
                Else
                    '<--- Identificador alfanumerico.
                    deVar = deVar1
                End If
            Case SpreadDefaults.ValueKind.Date
                Dim MyRet As Object : MyRet = deVar1
                '<--- Identificador de fecha.
                Select Case VarType(MyRet)
                    '<--- Identificador de fecha.
                    Case vbDate
                        '<--- Formatea el dato a visualizar.
                        deVar = Format(MyRet, deVar2)
                    Case Else
                        ' When the conversion does not yield a date, the converted value is
                        ' returned, not the original deVar1.
                        MyRet = SpreadHelpers.ConvertToValueKind(MyRet, SpreadDefaults.ValueKind.Date)
                        If IsDate(MyRet) Then
                            '<--- Formatea el dato a visualizar.
                            deVar = Format(MyRet, deVar2)
                        Else
                            '<--- Identificador alfanumerico.
                            deVar = MyRet
                        End If
                End Select
        End Select

        Return deVar
    End Function
        Function BuildHashPadding(ByRef deVar1 As Integer, ByRef deVar2 As Integer) As String
            ' 15/01/2018 ' 01:13:56
            ' Retorna la cadena de formato numerico.
            ' Parametros
            ' deVar1   : Numero de digitos
            ' deVar2   : Indicador de formato
            '==================================================================
            Select Case deVar1
                Case 0
                    If deVar2 = 0 Then
                        BuildHashPadding = StringTable5.GetResourceId(2702)
                    Else
                        BuildHashPadding = StringTable5.GetResourceId(320817)
                    End If
                Case 1
                    BuildHashPadding = New String("#"c, 9) & StringTable5.GetResourceId(1949)
                Case Else
                    ' deVar1 must be at least 1 here, since New String with a negative count
                    ' throws. deVar1 = 3 gives nine "#", resource 88037 and "00".
                    BuildHashPadding = New String("#"c, 9) & StringTable5.GetResourceId(88037) & New String("0"c, deVar1 - 1)
            End Select
        End Function
        Function GetStatusMessage(ByRef deVar1 As Integer, ByRef deVar2 As Integer) As String
            ' 15/01/2018 ' 01:13:13
            ' Retorna la cadena de formato numerico.
            ' Parametros
            ' deVar1   : Numero de digitos
            ' deVar2   : Indicador de formato resultante
            '==================================================================
            Select Case deVar1
                Case 0
                    ' deVar2 is an output. It is set to 2 for every digit count except 1, where it
                    ' is 0.
                    deVar2 = 2
                    GetStatusMessage = StringTable5.GetResourceId(320817)
                Case 1
                    deVar2 = 0
                    GetStatusMessage = StringTable5.GetResourceId(2702)
                Case 2
                    deVar2 = 2
                    GetStatusMessage = New String("#"c, 9) & StringTable5.GetResourceId(1949)
                Case Else
                    deVar2 = 2
                    ' The zeros are shifted one place compared with BuildHashPadding. Here deVar1
                    ' = 4 gives nine "#", resource 88037 and "00", while BuildHashPadding gives
                    ' "000".
                    GetStatusMessage = New String("#"c, 9) & StringTable5.GetResourceId(88037) & New String("0"c, deVar1 - 2)
            End Select
        End Function
        Function DescribeSelection(ByRef deVar1 As Integer, ByRef deVar2 As Integer) As String
            ' 15/01/2018 ' 01:13:09
            ' Retorna la cadena de formato numerico.
            ' Parametros
            ' deVar1   : Numero de digitos
            ' deVar2   : Indicador de formato
            '==================================================================
            If deVar1 = 0 Then
                If deVar2 = 2 Then
                    DescribeSelection = StringTable5.GetResourceId(320817)
                Else
                    DescribeSelection = StringTable5.GetResourceId(2702)
                End If
            Else
                ' The pattern is built for one digit fewer than deVar1.
                DescribeSelection = PlotMath.BuildDigitPattern(deVar1 - 1, 20, True)
            End If
        End Function
        Function FormatNumeric(ByRef deVar1 As Object, ByRef deVar2 As String) As String
            ' 09/03/2018 ' 02:59:48
            ' Retorna la normalizacion de un caracter numerico.
            ' Parametros
            ' deVar1   : Objeto con el formato
            ' deVar2   : Cadena del Formato
            '==================================================================

            If IsNumeric(deVar1) Then
                Dim vbExp As Double : vbExp = CType(deVar1, Double)

                ' These cases use exact Double equality. A computed value that differs from these
                ' constants in the last bit falls through to normal formatting.
                Select Case vbExp
                    Case AppGlobals.MinDoubleLimit
                        FormatNumeric = ""
                        Exit Function
                    Case AppGlobals.LargeValue1
                        FormatNumeric = StringTable5.GetResourceId(320820)
                        Exit Function
                    Case -AppGlobals.LargeValue1
                        FormatNumeric = StringTable5.GetResourceId(320839)
                        Exit Function
                    Case AppGlobals.LargeValue2
                        FormatNumeric = StringTable5.GetResourceId(320858)
                        Exit Function
                End Select

                If Len(deVar2) <= 0 Then
                    FormatNumeric = ""
                    Exit Function
                End If

                Select Case deVar2
                    Case StringTable5.GetResourceId(320817)
                        ' Going through CSng rounds the value to Single precision, about 7
                        ' significant digits, before it is formatted.
                        FormatNumeric = Format(CSng(vbExp), "")
                        Exit Function
                    Case StringTable5.GetResourceId(2702)
                        FormatNumeric = Format(vbExp, "")
                        Exit Function
                    Case Else
                        FormatNumeric = Format(vbExp, deVar2)
                        Exit Function
                End Select
            End If

            If IsDBNull(deVar1) = False Then
                FormatNumeric = Format(deVar1, "")
                Exit Function
            End If

            FormatNumeric = ""
        End Function
        Function FormatObjectValue(ByRef deVar1 As Object, ByRef deVar2 As String, ByRef deVar3 As String) As String
            ' 30/05/2017 ' 05:54:05
            ' Retorna la normalizacion de un caracter numerico.
            ' Parametros
            ' deVar1   : Objeto
            ' deVar2   : Formato SELECT CASE y formato para valores
            '            menores a uno
            ' deVar3   : Formato para el resto de los valores
            '==================================================================
            If IsNumeric(deVar1) Then
                If deVar1 = AppGlobals.MinDoubleLimit Then
                    FormatObjectValue = ""
                    Exit Function
                End If

                If deVar1 = AppGlobals.LargeValue1 Then
                    FormatObjectValue = StringTable5.GetResourceId(320820)
                    Exit Function
                End If

                If deVar1 = -AppGlobals.LargeValue1 Then
                    FormatObjectValue = StringTable5.GetResourceId(320839)
                    Exit Function
                End If

                If deVar1 = AppGlobals.LargeValue2 Then
                    FormatObjectValue = StringTable5.GetResourceId(320858)
                    Exit Function
                End If

                ' CStr(deVar1) <= "" holds only for an empty string.
                If CStr(deVar1) <= "" Then
                    FormatObjectValue = ""
                    Exit Function
                End If

                If deVar2 <= "" Then
                    FormatObjectValue = CStr(deVar1)
                    Exit Function
                End If

                Select Case deVar2
                    Case StringTable5.GetResourceId(320817)
                        FormatObjectValue = Format(CSng(deVar1), "")
                        Exit Function
                    Case StringTable5.GetResourceId(2702)
                        FormatObjectValue = Format(deVar1, "")
                        Exit Function
                    Case Else
                        ' The strict less-than sends 0.5 to deVar2 and exactly 1 or -1 to deVar3.
                        If Math.Abs((deVar1)) < 1 Then
                            FormatObjectValue = Format(deVar1, deVar2)
                            Exit Function
                        Else
                            FormatObjectValue = Format(deVar1, deVar3)
                            Exit Function
                        End If
                End Select
            End If

            ' A non-numeric value that is not DBNull is returned as its string conversion.
            If IsDBNull(deVar1) = False Then
                FormatObjectValue = CType(deVar1, String)
                Exit Function
            End If
            FormatObjectValue = ""
        End Function
        Sub BuildIndent(ByRef deVar1 As Integer, ByRef deVar2() As PassStructures.WorksheetData, ByRef deVar3 As String)
            ' 02/06/2017 ' 04:57:06
            ' Presenta el valor a capturar como numeric
            ' Parametros
            ' deVar1                      ' Posicion del dato
            ' deVar2                      ' Arreglo con  informacion
            ' deVar3                      ' valor
            ' *****************************************************************************
            Dim deVar4 As Integer
            ' Only the first entry of Decimals on element deVar1 is read. A value of 3 gives
            ' resource 320877 followed by "000", and a negative value gives an empty string.
            deVar4 = CType(deVar2(deVar1).Decimals(0), Integer)
            Select Case deVar4
                Case Is > 0
                    deVar3 = StringTable5.GetResourceId(320877) & New String("0"c, deVar4)
                Case 0
                    deVar3 = StringTable5.GetResourceId(1949)
                Case Else
                    deVar3 = ""
            End Select

        End Sub
        Sub ComputePercentage(ByRef deVar1 As Double, ByRef deVar2 As Double, ByRef deVar3 As Integer, ByRef deVar4 As Integer, ByRef deVar5 As Integer, ByRef deVar6 As Double, ByRef deVar7 As Object)
            ' 24/05/2018 ' 06:20:35
            ' Realiza el porcentaje del valor i
            ' Parametros
            ' deVar1     : Base contra la que se calcula el %
            ' deVar2     : Valor a calcular el %
            ' deVar3     : Si es 0 no calcula el %, si es 1 añade el % al final
            ' deVar4     : Formato del Control
            ' deVar5     : Formato del porcentaje
            ' deVar6     : Valor calculado
            ' deVar7     : Valor formateado
            '==================================================================

            If deVar2 = AppGlobals.MinDoubleLimit Then
                ' A value of -1.7E+308 is passed through before deVar3 is checked, so it is never
                ' scaled.
                deVar6 = AppGlobals.MinDoubleLimit
            ElseIf deVar3 = 0 Then
                deVar6 = deVar2
            ElseIf deVar1 = AppGlobals.MinDoubleLimit Then
                deVar6 = AppGlobals.MinDoubleLimit
            ElseIf deVar1 = 0 Then
                ' A zero base returns the value unscaled rather than dividing by zero.
                deVar6 = deVar2
            Else
                ' With deVar1 200 and deVar2 25, this gives 25 * 100 / 200 = 12.5.
                deVar6 = deVar2 * 100 / deVar1
            End If

            ' Only deVar3 = 1 uses format deVar5 and appends resource 48075. Any other non-zero
            ' deVar3 still scales the value but formats it with deVar4.
            Select Case deVar3
                Case 1
                    deVar7 = FormatNumeric(deVar6, AppGlobals.LabelsB(deVar5)) & StringTable5.GetResourceId(48075)
                Case Else
                    deVar7 = FormatNumeric(deVar6, AppGlobals.LabelsB(deVar4))
            End Select
        End Sub
        Function ReplaceUntilStable(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As String) As String
            ' 27/05/2017 ' 10:31:03
            ' Elimina la cadena deVar2 dentro de la deVar1
            ' Parametros
            ' deVar1   : Texto a tratar
            ' deVar2   : Cadena a eliminar
            ' deVar3   : Reemplaza la cadena
            ' *****************************************************************************
            Dim apcVarFlag As Integer '<--- Almacena el estado del cilo.
            Dim apcVarTxt1 As String '<--- Almacena la primera cadena.
            Dim apcVarTxtX As String '<--- Almacena la segunda cadena.

            apcVarTxt1 = deVar1
            Do
                apcVarTxtX = ReplaceWithCompareMode(0, apcVarTxt1, deVar2, deVar3)
                ' The loop stops after a pass that changes nothing, or after one pass when deVar3
                ' contains deVar2. Repeated passes catch matches that appear once earlier replacements
                ' join neighbouring text.
                If (apcVarTxt1 = apcVarTxtX) OrElse (Len(deVar2) > 0 AndAlso InStr(deVar3, deVar2) > 0) Then
                    apcVarFlag = 1
                Else
                    apcVarFlag = 0
                End If
                apcVarTxt1 = apcVarTxtX
            Loop While apcVarFlag <> 1
            ReplaceUntilStable = apcVarTxtX
            apcVarTxtX = ""
            apcVarTxt1 = ""
        End Function
        Sub ReplaceCharacters(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As String)
            ' 27/05/2017 ' 10:31:46
            ' Reemplaza cada caracter deVar2 de la cadena por deVar3
            ' Parametros:
            '   deVar1          ' Cadena a modificar
            '   deVar2          ' Caracter a buscar
            '   deVar3          ' Valor de reemplazo
            '****************************************************************************
            '-------------------------------------------------------------------=
            Dim deVar4 As String '<--- Alamcena el resultado.
            Dim deVar5 As String
            Dim deVar6 As String '<--- Caracter
            Dim deVar7 As Integer '<--- Contador
            Dim deVar8 As Integer '<--- Contador
            '-------------------------------------------------------------------

            deVar5 = deVar1
            deVar7 = Len((deVar5))

            Select Case deVar7
                Case Is <= 0 : Exit Sub
            End Select

            deVar4 = ""
            For deVar8 = 1 To deVar7
                deVar6 = Mid(deVar5, deVar8, 1)
                ' Each character is compared with the whole of deVar2, so only a one-character
                ' deVar2 can match. An empty deVar1 is left untouched.
                If (deVar6 = deVar2) Then
                    deVar6 = deVar3
                End If
                deVar4 = deVar4 + deVar6
            Next deVar8

            deVar1 = deVar4
        End Sub
        Function ReplaceWithFallback(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As String, ByRef deVar4 As String) As String
            ' 27/05/2017 ' 10:32:20
            ' Reemplaza la cadena deVar2 por deVar3, o por deVar4 si deVar3
            ' esta vacia
            ' Parametros
            ' deVar1   : Texto a modificar.
            ' deVar2   : Cadena a buscar.
            ' deVar3   : Valor de remplazo
            ' deVar4   : Valor de remplazo alterno
            ' *****************************************************************************
            If (Len(deVar3) <= 0) Then
                ' deVar4 is used only when deVar3 has zero length.
                ReplaceWithFallback = ReplaceWithCompareMode(0, deVar1, deVar2, deVar4)
            Else
                ReplaceWithFallback = ReplaceWithCompareMode(0, deVar1, deVar2, deVar3)
            End If
        End Function
        Function ReplaceAll(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As String) As String
            ' 27/05/2017 ' 10:33:05
            ' Reemplaza todas las ocurrencias de una subcadena en una cadena
            ' con otra subcadena.
            '
            ' Parameters:
            '   deVar1              ' de busqueda.
            '   deVar2              ' subcadena a remplazar.
            '   deVar3              ' subcadena a remplazar
            '
            ' Returns:
            '   str                 ' La cadena f con todas las ocurrencias
            '                          de la subcadena reemplazadas con la subcadena2.
            ' Example:
            '   >>> find_replace('happy days','day','week')
            '   'happy weeks'
            '****************************************************************************
            Dim temp As String
            Dim start As Integer, found As Integer
            Dim len2 As Integer, length As Integer

            temp = deVar1
            len2 = Len(deVar3)
            length = Len(deVar2)
            start = 1
            ' With an empty deVar2, found stays 0, the loop is skipped and deVar1 is returned
            ' unchanged.
            If length > 0 Then found = InStr(start, temp, deVar2)

            Do While (((found > 0)) And ((start <= Len(temp) - length + 1)))
                temp = Left(temp, found - 1) & deVar3 & _
                       Right(temp, Len(temp) - found - length + 1)
                ' The next search starts after the inserted deVar3, so text produced by a
                ' replacement is not matched again in this pass.
                start = found + len2
                found = InStr(start, temp, deVar2)
            Loop
            ReplaceAll = temp
        End Function
        Function ReplaceWithCompareMode(ByRef deVar1 As Integer, ByRef deVar2 As String, ByRef deVar3 As String, ByRef deVar4 As String) As String
            ' 27/05/2017 ' 10:33:35
            ' Reemplaza todas las ocurrencias de una subcadena en una cadena
            ' con otra subcadena.
            ' Parameters:
            '   CompareMode   : Metodo de comparacion
            '   Text          : Cadena de busqueda
            '   Find          : Subcadena a remplazar.
            '   ReplaceWith   : Subcadena a remplazar
            ' Returns:
            '   str           : La cadena f con todas las ocurrencias
            '                   de la subcadena reemplazadas con la subcadena2.
            ' Example:
            '   >>> find_replace('happy days','day','week')
            '   'happy weeks'
            '****************************************************************************
            Dim tLen As Integer       ' Length of Text
            Dim rLen As Integer       ' Length of ReplaceWith
            Dim fLen As Integer       ' Length of Find
            Dim Start As Integer      ' Position of Find
            Dim SearchFrom As Integer ' Position to search from
            Dim Temp As String        ' Temporary string

            Temp = deVar2
            tLen = Len(Temp)

            If tLen > 0 Then

                fLen = Len(deVar3)
                If fLen > 0 Then
                    rLen = Len(deVar4)
                    ' deVar1 is the compare mode passed to InStr. 0 compares binary and 1 compares
                    ' text, ignoring case.
                    Start = InStr(1, Temp, deVar3, deVar1)

                    If Start > 0 Then
                        SearchFrom = 1
                        Do While Start > 0 And SearchFrom <= Len(Temp) - fLen + 1
                            Temp = Left(Temp, Start - 1) & deVar4 & _
                            Right(Temp, Len(Temp) - Start - fLen + 1)
                            ' The search resumes just past the inserted text, so the replacement
                            ' is never searched again. This lets deVar4 contain deVar3 without
                            ' looping.
                            SearchFrom = Start + rLen
                            Start = InStr(SearchFrom, Temp, deVar3, deVar1)
                        Loop
                    End If
                End If
            Else
                ' With empty text, an empty find returns deVar4, and a non-empty find returns the
                ' empty text.
                If Len(deVar3) = 0 Then
                    Temp = deVar4
                End If
            End If

            ReplaceWithCompareMode = Temp
            Temp = ""

            '-=====================================================
        End Function
        Sub RemoveFirst(ByRef deVar1 As String, ByRef deVar2 As String)
            ' 27/05/2017 ' 10:34:13
            ' Version de cRemplazar sin contador.
            ' Parameters:
            '   deVar1              ' de busqueda.
            '   deVar2              ' subcadena a remplazar.
            '****************************************************************************
            Dim iPos As Integer,  iLen As Integer ' Variable de posicion y tamano 
            ' -----------------------------------------------------------
            iLen = Len(deVar1)
            Select Case iLen
                Case Is < 1 : deVar1 = "" : Exit Sub
            End Select

            iPos = InStr(deVar1, deVar2)
            Do While iPos > 0
                ' Each pass removes only the single character at the match position and then
                ' searches again. The loop ends only when deVar2 no longer occurs anywhere, so
                ' every occurrence is worn away one character at a time.
                deVar1 = Left(deVar1, iPos - 1) & Right(deVar1, Len(deVar1) - iPos)
                iPos = InStr(deVar1, deVar2)
            Loop
        End Sub
        Sub WrapWords(ByRef deVar1 As Integer, ByRef deVar2 As String, ByRef deVar3 As Integer, ByRef deVar4() As String)
            ' 27/05/2017 ' 10:35:00
            ' Distribuye el valor en la longitud dada sin dividir las
            ' palabras.
            ' Parametros
            ' deVar1   : Longitud del texto
            ' deVar2   : Cadena que contiene el texto
            ' deVar3   : Primera posicion del texto
            ' deVar4   : Arreglo que contiene la respuesta
            '****************************************************************************
            '--------------------------------------------------------------------
            Dim apcVarCnt As Integer '<--- Contador
            Dim apcVarPos As Integer '<--- Almacena la posicion del inicio de la palabra
            Dim apcVarVal As String
            Dim apcVarWrd() As String '<--- Almacena las palabras.
            Dim apcVarTxt As String '<--- Almacena las palabras
            '--------------------------------------------------------------------
            apcVarTxt = Trim(deVar2)
            apcVarPos = TextUtilities.SplitOnDelimiter(apcVarTxt, apcVarWrd)
            ' The array is sized to the word count. Index 0 stays unused, and deVar3 ends as the
            ' number of the last line filled, which can never exceed the word count.
            ReDim deVar4(apcVarPos)

            deVar3 = 1

            For apcVarCnt = 1 To apcVarPos
                If (Len(deVar4(deVar3)) = 0) Then
                    deVar4(deVar3) = apcVarWrd(apcVarCnt)
                Else
                    apcVarVal = deVar4(deVar3) & StringTable5.GetResourceId(80413) & apcVarWrd(apcVarCnt)
                    ' The joined length includes the separator from resource 80413. A single word
                    ' longer than deVar1 still gets its own line unbroken.
                    If (Len(apcVarVal) > deVar1) Then
                        deVar3 = deVar3 + 1
                        deVar4(deVar3) = apcVarWrd(apcVarCnt)
                    Else
                        deVar4(deVar3) = CStr(apcVarVal)
                    End If
                End If
            Next apcVarCnt
        End Sub
        Sub WrapWordsWithContinuation(ByRef deVar1 As Integer, ByRef deVar2 As String, ByRef deVar3 As Integer, ByRef deVar4() As String)
            ' 27/05/2017 ' 10:35:10
            ' Distribuye el valor en la longitud dada sin dividir las
            ' palabras.
            ' Parametros
            ' deVar1   : Longitud del texto
            ' deVar2   : Cadena que contiene el texto
            ' deVar3   : Primera posicion del texto
            ' deVar4   : Arreglo que contiene la respuesta
            '****************************************************************************
            Dim apcVarCnt As Integer '<--- Contador
            Dim apcVarPos As Integer '<--- Almacena la posicion del inicio de la palabra
            Dim apcVarVal As String
            Dim apcVarWrd() As String '<--- Almacena las palabras.
            Dim apcVarTxt As String '<--- Almacena las palabras
            '--------------------------------------------------------------------
            apcVarTxt = Trim(deVar2)
            apcVarPos = TextUtilities.SplitOnDelimiter(apcVarTxt, apcVarWrd)
            ReDim deVar4(apcVarPos)
            deVar3 = 1

            For apcVarCnt = 1 To apcVarPos
                If (Len(deVar4(deVar3)) = 0) Then
                    deVar4(deVar3) = apcVarWrd(apcVarCnt)
                Else
                    apcVarVal = deVar4(deVar3) & StringTable5.GetResourceId(80413) & apcVarWrd(apcVarCnt)
                    If (Len(apcVarVal) > deVar1) Then
                        deVar3 = deVar3 + 1
                        ' Continued lines start with resource 317429. That prefix counts toward
                        ' the length when further words are added to the line.
                        deVar4(deVar3) = StringTable5.GetResourceId(317429) & apcVarWrd(apcVarCnt)
                    Else
                        deVar4(deVar3) = apcVarVal
                    End If
                End If
            Next apcVarCnt
        End Sub
        Sub SplitIntoParts(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As String, ByRef deVar4 As String)
            ' 02/06/2017 ' 06:44:00
            ' Al momento de partir la cadena para ser remplazada si esta es
            ' numeral o alfabetica retorna la cadena en dos arreglos
            ' Parametros
            '  deVar1     ' Cadena a buscar
            '  deVar2     ' Cadena en la cual se buscan las coincidencias
            '  deVar3     ' Comienzo de la cadena encontrada incluye el Search
            '  deVar4     ' Segmento de la cadena posterior al segundo encontrado.
            '******************************************************************************
            Dim deVar5() As String '<--- Informacion de la cadena
            Dim deVar6 As Integer
            Dim deVar7 As Integer
            Dim deVar8 As Integer
            Dim deVar9 As Integer
            Dim deVar10 As Integer

            ' If no match is found, or deVar1 is empty, the text is halved only when it is longer
            ' than 12 characters. Otherwise it is returned whole in deVar3.
            If (InStr(deVar2, deVar1) = 0) Or (deVar1 = "") Then
                If Len(deVar2) > 12 Then
                    ' Len/2 is a Double, and storing it in an Integer rounds it to the nearest
                    ' even number. A length of 13 gives 6.5, so the split falls at 6; a length of
                    ' 15 gives 7.5, so it falls at 8.
                    deVar6 = Len(deVar2) / 2
                    deVar3 = Left(deVar2, deVar6)
                    deVar4 = Right(deVar2, Len(deVar2) - deVar6)
                    Exit Sub
                Else
                    deVar4 = ""
                    deVar3 = deVar2
                    Exit Sub
                End If
            End If

            ' Indexes 1 through the returned count are read below, so the pieces are taken as
            ' 1-based.
            deVar8 = TextUtilities.SplitByAnyChar(deVar2, deVar1, deVar5)

            Select Case deVar8
                ' With exactly two pieces, the text after the match goes to deVar4, and deVar1 is
                ' joined to the leading piece in deVar3.
                Case 2
                    deVar4 = deVar5(1)
                    deVar3 = deVar1 & deVar5(2)
                    Exit Sub
            End Select

            deVar9 = Len(deVar2) / 2

            If (deVar9 = 0) Then
                deVar9 = 1
            End If

            deVar7 = 0
            deVar3 = ""
            deVar4 = ""

            ' Pieces go into deVar4 until it reaches half the original length. The loop stops at
            ' the last-but-one piece, so deVar3 keeps at least one piece. Every piece, including
            ' the first, is prefixed with deVar1.
            Do
                deVar7 = deVar7 + 1
                deVar4 = deVar4 & deVar1 & deVar5(deVar7)
            Loop Until (Len(deVar4) >= deVar9 Or deVar7 = (deVar8 - 1))

            For deVar10 = (deVar7 + 1) To deVar8
                deVar3 = deVar3 & deVar1 & deVar5(deVar10)
            Next deVar10
        End Sub
        Sub SplitAtSeparator(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As String, ByRef deVar4 As String)
            ' 24/05/2018 ' 07:08:41
            ' Punto donde se ha de particionar la cadena realizando
            ' tres partes
            ' Parametros
            ' deVar1     : Cadena a particionar
            ' deVar2     : Caracter en el cual se debe partir la cadena
            ' deVar3     : Parte de la cadena anterior al delimitador
            ' deVar4     : Parte posterior de la cadena al delimitador
            '*****************************************************************************
            Dim deVar5 As Integer

            ' When there is nothing to split on, the whole text goes to deVar4, the part after the
            ' separator, and deVar3 is empty.
            If Len(deVar2) = 0 Or Len(deVar1) = 0 Then
                deVar4 = deVar1
                deVar3 = ""
                Exit Sub
            Else
                deVar5 = InStr(deVar1, deVar2)
                If InStr(deVar1, deVar2) = 0 Then
                    deVar4 = deVar1
                    deVar3 = ""
                    Exit Sub
                Else
                    deVar4 = ""
                    deVar3 = ""
                    Dim deVar6 As Integer
                    Dim deVar7 As Integer
                    Dim deVar8 As Integer '<--- Contador
                    deVar6 = Len(deVar1)
                    deVar7 = Len(deVar2)
                    For deVar8 = 1 To deVar6
                        ' Only the first occurrence of deVar2 splits the text, and the separator
                        ' itself is dropped. "ab=cd=e" with "=" gives deVar3 "ab" and deVar4
                        ' "cd=e".
                        If (deVar8 < deVar5) Then
                            deVar3 = deVar3 & Mid(deVar1, deVar8, 1)
                        ElseIf (deVar8 <= deVar5 + deVar7 - 1) Then
                        Else
                            deVar4 = deVar4 & Mid(deVar1, deVar8, 1)
                        End If
                    Next deVar8
                End If
            End If
        End Sub
        Sub SplitAndWrapText(ByRef deVar1 As Object, ByRef deVar2 As Object, ByRef deVar3 As Object)
            ' 02/01/2026 ' 02:41:23
            ' Particiona la cadena  tomando el delimitador. mientras
            ' se encuentra el delimitador a mitad vuelve a buscar la mitad
            ' a esa porcion.
            ' Parametros
            ' deVar1     ' Texto a validar
            ' deVar2     ' Segunda parte del texto
            ' deVar3     ' Primer parte del texto
            '*****************************************************************************
            Dim deVar4() As String '<--- Almacena la informacion de la cadena
            Dim deVar5 As Integer '<--- Contador
            Dim deVar6 As Integer '<--- Contador dos
            Dim deVar7 As Integer
            Dim deVar8 As Integer
            Dim deVar9 As Integer
            Dim deVarA As String '<--- Segunda parte del texto
            Dim deVarB As String '<--- Primera parte del texto
            Dim deVarC As String '<--- Texto a partir

            deVarC = Trim(deVar1)
            ' The test runs on the trimmed text, but when no separator is present the untrimmed
            ' deVar1 is returned in deVar2.
            If (InStr((deVarC), StringTable5.GetResourceId(80413)) = 0) Then
                deVar3 = ""
                deVar2 = deVar1
                Exit Sub
            End If
            deVar9 = Len(deVarC)

            deVar5 = TextUtilities.SplitByAnyChar(deVarC, StringTable5.GetResourceId(80413), deVar4)
            Select Case deVar5
                ' With exactly two pieces, the first goes to deVar3 and the second to deVar2. This
                ' is the reverse of the parameter order.
                Case 2
                    deVar3 = deVar4(1)
                    deVar2 = deVar4(2)
                    Exit Sub
            End Select

            ' As with any Double-to-Integer store, x.5 rounds to even: a length of 9 gives a half
            ' of 4.
            deVar6 = deVar9 / 2

            If (deVar6 = 0) Then
                deVar6 = 1
            End If

            deVar8 = 0
            deVarA = ""
            deVarB = ""

            ' The first part collects pieces until it reaches half the trimmed length. It never
            ' takes the last piece, so the second part is never empty.
            Do
                deVar8 = (deVar8 + 1)
                deVarB = Trim(deVarB & StringTable5.GetResourceId(80413) & deVar4(deVar8))
            Loop Until (Len(deVarB) >= deVar6 Or deVar8 = (deVar5 - 1))

            For deVar7 = deVar8 + 1 To deVar5
                deVarA = Trim(deVarA & StringTable5.GetResourceId(80413) & deVar4(deVar7))
            Next deVar7
            deVar2 = deVarA
            deVar3 = deVarB

        End Sub
        Function CapitalizeFirst(ByRef deVar1 As Integer, ByRef deVar2 As Object) As Object
            ' 07/09/2017 ' 01:37:11
            ' Retorna la primera letra de la primera palabra en Mayuscula.
            ' el resto en minusculas
            ' FuncNames:
            '   PROPERCASE, PRCASE, CAPCASE
            ' Parameters:
            '   word = The word to convert.
            ' Returns:
            '   retvalue = The word converted to Proper Case.
            '******************************************************************
            Dim peVar As Object

            ' Numeric input is returned as given, without conversion to a string.
            If (IsNumeric(deVar2)) Then
                peVar = deVar2
                Return peVar
            End If

            Dim deVar3 As String '<--- Alamacena la segunda parte de la cadena.
            Dim deVar4 As String '<--- Almacena la primera letra de la cadena.
            Dim deVar5 As Integer '<--- Almacena el tamaño de la cadena
            Dim deVar6 As String '<--- Almacena el objeto.

            deVar6 = Convert.ToString(deVar2)

            deVar5 = Len(deVar6)

            Select Case deVar5
                Case 0 '<--- No hay objeto
                    peVar = ""
                    Return peVar
                Case 1
                    If deVar1 = 1 Then
                        peVar = UCase(deVar6)
                        Return peVar
                    Else
                        peVar = deVar6
                        Return peVar
                    End If
            End Select

            ' Only the first character of the whole text is uppercased and the rest is lowercased:
            ' "hELLO wORLD" becomes "Hello world". Any deVar1 other than 1 returns the text
            ' unchanged.
            If deVar1 = 1 Then
                deVar4 = UCase(Left((deVar6), 1))
                deVar3 = LCase(Right(deVar6, deVar5 - 1))
                peVar = deVar4 & deVar3
                deVar3 = ""
                deVar4 = ""
                Return peVar
            Else
                peVar = deVar6
            End If

            Return peVar
        End Function
        Function ToColumnLetter(ByRef deVar1 As Integer) As String
            ' 05/10/2017 ' 11:02:46
            ' Retorna la letra alfabetica de acuerdo a la posicion
            '************************************************************
            ' -----------------------------------------------------------------------
            Dim deVar2 As Integer

            deVar2 = deVar1
            Select Case deVar2
                Case 1 To 26
                    ToColumnLetter = Chr(deVar1 + 64)
                Case 27 To 52
                    ' Positions 27 to 52 map to lowercase letters, not to two-letter names. 27
                    ' becomes Chr(97) = "a" and 52 becomes "z". Anything outside 1 to 52 returns
                    ' resource 310741 followed by the number.
                    ToColumnLetter = Chr(deVar1 + 70)
                Case Else
                    ToColumnLetter = StringTable5.GetResourceId(310741) & deVar1
            End Select

        End Function
        Function QuoteText(ByVal deVar1 As String, Optional ByVal deVar2 As Boolean = False) As String
            ' 21/08/2025 ' 11:10:59
            ' Retorna el valor encerrado entre comillas.
            ' Parametros
            ' deVar1   : Cadena a procesar
            ' deVar2   : Con espacios
            '==================================================================
            Select Case deVar2
                Case True
                    ' deVar2 only chooses between the quote resources 266018 and 311320.
                    QuoteText = StringTable5.GetResourceId(266018) & deVar1 & StringTable5.GetResourceId(266018)
                Case Else
                    QuoteText = StringTable5.GetResourceId(311320) & deVar1 & StringTable5.GetResourceId(311320)
            End Select

        End Function
        Function RenderBar(ByRef deVar1 As Double, ByRef deVar2 As LinearModelTypes.SubjectStats, ByRef deVar3 As Integer) As String
            ' 23/12/2017 ' 08:09:19
            ' Retorna el valor para el identificador en DOS digitos.
            ' Parametros
            ' deVar1     ' Valor a reconocer indica Cuenta Incluidas
            ' deVar2     ' Informacion del min y max
            ' deVar3     ' Total de caracteres entre mas | y .
            '****************************************************************************
            Dim deVarF As String
            Dim deVarP As Double
            Dim deVarX As Integer

            ' A zero SubjectSigma would make the bar step zero, so this case short-circuits to a
            ' one-mark bar. The same happens when the value equals +1.7E+308.
            If (deVar2.SubjectSigma = 0 Or deVar1 = Math.Abs(AppGlobals.MinDoubleLimit)) Then
                deVarX = 1
                ' deVar3 must be at least 1. At least one "|" is always drawn, so a smaller deVar3
                ' makes the dot count negative and New String throws.
                RenderBar = New String("|"c, deVarX) & New String("."c, deVar3 - deVarX)
                Exit Function
            End If

            If (deVar1 <= (deVar2.SubjectBic)) Then
                deVarX = 1
            ElseIf (deVar1 >= (deVar2.SubjectMse)) Then
                deVarX = deVar3
            Else
                deVarP = deVar2.SubjectSigma / deVar3

                ' The width of one bar character is SubjectSigma / deVar3. With SubjectBic 0,
                ' SubjectSigma 10 and deVar3 10, a value of 3.7 gives Int(3.7) = 3, which renders
                ' as "|||......." The count is then clamped to the range 1 to deVar3.
                deVarX = Int(((deVar1) - (deVar2.SubjectBic)) / deVarP)
                If (deVarX < 1) Then deVarX = 1
                If (deVarX > deVar3) Then deVarX = deVar3
            End If

            Select Case deVarX
                Case deVar3
                    deVarF = New String("|"c, deVarX)
                Case Else
                    deVarF = New String("|"c, deVarX) & New String("."c, deVar3 - deVarX)
            End Select
            RenderBar = deVarF
        End Function
        Function BuildFillBar(ByRef deVar1 As Double, ByRef deVar2 As Double, ByRef deVar3 As Integer) As String
            ' 23/12/2017 ' 08:09:30
            ' Retorna el valor del identificador con máximo 3 digitos.
            '****************************************************************************
            Dim deVar4 As Integer
            Dim deVar5 As String
            Dim deVar6 As Double
            Dim deVar7 As Double

            deVar6 = Math.Abs((deVar1))
            deVar7 = deVar2 / deVar3

            Select Case deVar6
                ' Only the absolute value is measured, so -7 and 7 draw the same bar. Zero draws
                ' nothing.
                Case Is <= 0 : deVar4 = 0
                Case Is <= deVar7 : deVar4 = 1
                Case Is > deVar2 : deVar4 = deVar3
                Case Else : deVar4 = Int(deVar6 / deVar7)
            End Select
            ' This rounds the count up when the value is not an exact multiple of the step. With
            ' deVar1 7, deVar2 10 and deVar3 5, the step is 2 and Int(3.5) = 3, but 3 * 2 < 7, so
            ' the count becomes 4.
            Select Case deVar4 * deVar7
                Case Is < deVar6 : deVar4 = (deVar4 + 1)
            End Select
            Select Case deVar4
                ' Rounding up can exceed deVar3, so the count is capped here. Left also never
                ' returns more characters than resource 320900 holds.
                Case Is > deVar3 : deVar4 = deVar3
            End Select
            deVar5 = ""
            If deVar4 > 0 Then
                ' Each step adds one character of resource 320900.
                deVar5 = deVar5 & Left(StringTable5.GetResourceId(320900), deVar4)
            End If
            BuildFillBar = deVar5
        End Function
        Sub RemoveAndCountChars(ByRef deVar1 As String, ByRef deVar2 As String, ByRef deVar3 As Integer)
            ' 29/01/2022 ' 01:10:54
            ' Retorna el numero de caracteres a eliminar.
            ' Parametros
            ' deVar1   : cadena a evaluar incluyendo los Caracteres a
            '            remover
            ' deVar2   : Caracteres a remover
            ' deVar3   : Numero de caracteres encontrados
            '***************************************************************
            Dim deVar4 As Integer
            Dim deVar5 As Integer
            Dim deVar6 As String

            deVar6 = deVar1
            deVar4 = Len(deVar6)
            ' The work is done on a copy, so deVar1 stays unchanged. deVar3 receives the number of
            ' characters removed.
            RemoveFirst(deVar6, deVar2)
            deVar5 = Len(deVar6)
            deVar3 = (deVar4 - deVar5)
            deVar6 = ""
        End Sub
        Function TrimEndCharacters(ByRef deVar1 As String, ByRef deVar2 As String) As String
            ' 29/05/2022 ' 12:42:18
            ' Retorna el texto a partir del caracter.
            ' Parametros
            ' deVar1   : Cadena a tratar
            ' deVar2   : caracter inicial
            '======================================================================
            Dim deVar3 As String   ' Extrae un caracter de la cadena
            Dim deVar4 As String   ' Alamcena el Resultado de la transposicion
            Dim deVar5 As Integer  ' Almacena las posiciones
            Dim deVar6 As Integer  ' Almacena el tamano de la cadena
            Dim deVar7 As String   ' Almacena el valor de la transposicion.
            '-------------------------------------------------------------------

            deVar7 = Trim(deVar1)
            deVar6 = Len(deVar7)
            ' The presence test uses the untrimmed deVar1, while the scan below uses the trimmed
            ' copy.
            If (InStr(deVar1, deVar2) > 0) Then
                deVar4 = ""
                ' The scan runs backward from the end, so the result is the text after the last
                ' occurrence. "a/b/c" with "/" gives "c". Each character is compared with the
                ' whole of deVar2, so a deVar2 longer than one character never stops the scan.
                For deVar5 = deVar6 To 1 Step -1
                    deVar3 = Mid(deVar7, deVar5, 1)
                    If (deVar3 = deVar2) Then Exit For
                    deVar4 = deVar3 & deVar4
                Next deVar5
                TrimEndCharacters = deVar4
            Else
                TrimEndCharacters = deVar7
            End If
        End Function
        Function FilterAllowedCharacters(ByRef deVar1 As String) As String
            ' 24/03/2025 ' 11:35:46
            ' Retorna el texto hasta el primer caracter no permitido
            ' FuncNames:
            '   clearSpecialCharacters, cleanSpecialCharacters, removeSpecialCharacters
            '
            ' Parameters:
            '   value = The String to be cleaned.
            '
            ' Returns:
            '   retValue = The String up to the first character not allowed.
            '========================================================================================
            Dim deVarz As String
            Dim deVarA As Integer
            Dim deVarB As Integer
            Dim deVarC As String

            deVarz = ""
            deVarB = Len(deVar1)
            For deVarA = 1 To deVarB
                deVarC = Mid(deVar1, deVarA, 1)
                ' Only the leading run of allowed characters is kept: space, comma, hyphen,
                ' period, digits and colon (58). "12:30 pm" gives "12:30 ".
                Select Case Asc(deVarC)
                    Case 32, 44, 45, 46, 48 To 58     'Blank Space, Comma, Hyphen, Period, 0-9,:
                        deVarz = deVarz & deVarC
                    Case 33 To 43, 47                 'Invalid Special Characters
                        Exit For
                    Case Else
                        Exit For
                End Select
            Next deVarA


            FilterAllowedCharacters = deVarz

            deVarz = ""
        End Function
        ''' <summary>
        ''' Both ends use the format in LabelsA(0), and deVar2 is inserted between them as given.
        ''' </summary>
        Function FormatRange(ByRef deVar1 As Double, ByRef deVar2 As String, ByRef deVar3 As Double) As Object
            ' 06/09/2017 ' 12:15:56
            ' Retorna el Intervalo de valores.
            ' Parametros
            ' deVar1   : Valor Inicial
            ' deVar2   : Separador de los rangos
            ' deVar3   : Valor final.
            ' *****************************************************************************
            FormatRange = FormatNumeric(deVar1, AppGlobals.LabelsA(0)) & _
                          deVar2 & _
                          FormatNumeric(deVar3, AppGlobals.LabelsA(0))
        End Function
    End Module
End Namespace

' Checks and rewrites a formula typed as text in one variable, evaluates it numerically at a given
' abscissa, and builds its symbolic derivative as text. The evaluator and the differentiator are
' recursive character scanners: on a "(" each calls itself on the rest of the string, and the
' callee reports through the ByRef indice where the matching ")" ended, so the caller resumes
' after it. Both read only explicit operators, such as the "*" that EspressioneOk inserts. Numbers
' and partial results travel as strings with "," as the decimal separator and are converted back
' through the current culture. Under Option Compare Text every string comparison, Select Case and
' InStr search here ignores case.
Option Compare Text

''' <summary>
''' Module members are shared and, being Public, can be called from the whole project without
''' qualification; the module holds no mutable state, so each result depends only on the arguments
''' passed.
''' </summary>
Module Module1
    Private Const PI2 = 6.283185307179586
    Private Const e = 2.718281828459045


    ''' <summary>
    ''' Turns a Decimal into numeratore/denominatore. The number of digits after the comma in its
    ''' text form sets a power of ten, and common factors of 2 are then halved away; long expansions
    ''' go first to ValutaNumeroPeriodico, whose result is returned unreduced. With no comma the
    ''' value comes back over 1. Example: 0,4 gives 4/10 and then 2/5, while 0,75 gives 75/100 and
    ''' stays there because 75 is odd.
    ''' </summary>
    Public Sub ConvertiDaDecimale_aFrazione(ByVal NumeroDecimale As Decimal, ByRef numeratore As Decimal, ByRef denominatore As Decimal)
        ' The text follows the current culture, and the search below finds the fractional part
        ' only when that culture writes the decimal separator as a comma.
        Dim strNumero As String = CType(NumeroDecimale, String)
        Dim posizVirgola As Integer = InStr(strNumero, ",")
        Dim resto2 As Decimal
        Dim resto As Decimal
        numeratore = NumeroDecimale
        denominatore = 1
        Dim PeriodicString, AperiodicString As String
        PeriodicString = ""
        AperiodicString = ""

        ' A value with no fractional part keeps numeratore equal to the number and denominatore
        ' equal to 1, as set above.
        If posizVirgola = 0 Then Exit Sub

        ' A repeating expansion already has its exact fraction in the ByRef arguments, so the
        ' power-of-ten path is skipped entirely.
        If ValutaNumeroPeriodico(strNumero, numeratore, denominatore, PeriodicString, AperiodicString) Then Exit Sub

        ' strNumero.Length - posizVirgola counts the digits after the comma: for "-1,25" that is 5
        ' - 3 = 2, giving -125/100. Both parts are scaled by the same power so the ratio is
        ' unchanged.
        numeratore = CDec(10 ^ (strNumero.Length - posizVirgola)) * numeratore
        denominatore = CDec(10 ^ (strNumero.Length - posizVirgola)) * denominatore
        Do
            ' x/2 - Fix(x/2) is zero exactly when x is even; for an odd x it is 0,5, or -0,5 for a
            ' negative x because Fix truncates toward zero.
            resto2 = numeratore / 2 - Fix(numeratore / 2)
            resto = denominatore / 2 - Fix(denominatore / 2)
            ' Only a factor 2 shared by both parts is removed on each pass, and the loop ends the
            ' first time either part is odd, so -125/100 stops at once and 4/10 stops at 2/5.
            If (resto2 = 0) And (resto = 0) Then
                numeratore = numeratore / 2
                denominatore = denominatore / 2
            End If
        Loop Until (resto2 <> 0) Or (resto <> 0)

    End Sub

    ''' <summary>
    ''' Looks in the decimal text num for a repeating tail and, when one is found, returns True with
    ''' np/dp set to the exact fraction, period to the repeating digits and aperiod to the digits
    ''' before them. The search runs on the fractional digits of np with the last one dropped,
    ''' looking for the shortest block, after the shortest prefix, that repeats to the end. A block
    ''' that matches only as the whole string counts as no period, and then np and dp are left as
    ''' they were.
    ''' </summary>
    Public Function ValutaNumeroPeriodico(ByVal num As String, ByRef np As Decimal, ByRef dp As Decimal, ByRef period As String, ByRef aperiod As String) As Boolean
        Dim indice, indice1, indexLC, indiceTotDecimali As Integer
        Dim periodo, numeroPeriodico As String
        Dim EvidPer, EvidPer1, EvidPerPrec, EvidAPer, parteIntera As String

        ' Only long expansions, such as a division result written to full precision, are
        ' candidates; shorter text returns False with np and dp untouched.
        If num.Length < 16 Then
            ValutaNumeroPeriodico = False
            Exit Function
        End If

        indice = 1
        indice1 = 1
        indiceTotDecimali = 1
        ' parteIntera holds the digits before the comma with their sign, the integer part
        ' truncated toward zero ("-0" for -0,1666…), kept as text for the concatenations below.
        parteIntera = Split(num, ",")(0)
        ' np - Fix(np) keeps the fractional part with its sign; for a negative value the leading
        ' "-" is removed so that the text starts with "0,".
        EvidPer = CType(np - Fix(np), String)
        If np < 0 Then
            EvidPer = Right(EvidPer, EvidPer.Length - 1)
        End If
        ' Strips the leading "0," and the last digit, which may have been rounded. For
        ' "0,1666666666666667" the 18 characters become the 15 digits "166666666666666".
        periodo = Right(Left(EvidPer, EvidPer.Length - 1), EvidPer.Length - 3)

        ' EvidPer1 is the candidate block, indice1 its length and indiceTotDecimali the position
        ' where it starts, so the digits before that position are the aperiodic prefix; indice
        ' marks the end of the stretch already matched.
        EvidPer1 = Left(periodo, indice1)
        EvidAPer = ""
        Do
            ' EvidPerPrec is the next indice1 digits after position indice, compared with the
            ' candidate block to see whether it repeats.
            EvidPerPrec = Right(Left(periodo, (indice + indice1)), indice1)
            If EvidPer1 = EvidPerPrec Then
                indice = indice + indice1
                ' When no further full block fits, the leftover digits must equal the start of the
                ' candidate; otherwise the candidate becomes the whole string, which the test
                ' after the loop reads as no period. Either way both indices jump to the end so
                ' the loop stops.
                If indice + indice1 >= periodo.Length Then
                    If periodo.Length - indice < 0 Then
                    Else
                        If Right(periodo, periodo.Length - indice) = Left(EvidPer1, periodo.Length - indice) Then
                        Else
                            EvidPer1 = periodo
                        End If
                    End If
                    indiceTotDecimali = periodo.Length
                    indice = periodo.Length
                End If
            Else
                ' On a mismatch the candidate grows by one digit from the same starting position.
                indice1 = indice1 + 1
                EvidPer1 = Right(Left(periodo, indice1 + indiceTotDecimali - 1), indice1)
                ' Once the candidate is longer than half the digits left, a second full copy
                ' cannot fit, so only the leftover digits are compared with its start. CInt rounds
                ' a half to the even integer, so a bound of 7,5 counts as 8.
                If indice1 > CInt((periodo.Length - indiceTotDecimali + 1) / 2) Then
                    indexLC = periodo.Length - indiceTotDecimali - indice1 + 1
                    If Right(periodo, indexLC) = Left(EvidPer1, indexLC) Then
                        indice = periodo.Length
                        indiceTotDecimali = periodo.Length
                    Else
                        ' No block fits from this start, so one more digit moves into the
                        ' aperiodic prefix and the search restarts with a one-digit block. Trace
                        ' for "166666666666666": blocks "1", "16" and so on up to nine digits
                        ' fail, then the prefix becomes "1" and the block "6" matches to the end.
                        EvidAPer = Left(periodo, indiceTotDecimali)
                        indiceTotDecimali = indiceTotDecimali + 1
                        indice1 = 1
                        EvidPer1 = Right(Left(periodo, indice1 + indiceTotDecimali - 1), indice1)
                    End If
                End If
                ' Points indice at the last digit of the current candidate, so the next comparison
                ' reads the block right after it.
                indice = indiceTotDecimali + indice1 - 1
            End If
        Loop Until indice > periodo.Length - 1 And indiceTotDecimali > periodo.Length - 1

        ' A candidate equal to all the digits means no shorter repeating block was found.
        If EvidPer1 = periodo Then
            ValutaNumeroPeriodico = False
            Exit Function
        Else
            ValutaNumeroPeriodico = True
            period = EvidPer1
            aperiod = EvidAPer
            ' Usual rule for a repeating decimal: the digits through one period minus the digits
            ' before it. With integer part "0", prefix "1" and period "6" this is 16 - 1 = 15, and
            ' over 90 it gives 0,1666…; with "-0" the strings give -16 - (-1) = -15, so the sign
            ' is kept.
            np = CDec(parteIntera & EvidAPer & EvidPer1) - CDec(parteIntera & EvidAPer)
            numeroPeriodico = ""
            If EvidPer1 <> "" Then
                ' The denominator has one 9 for each period digit followed by one 0 for each
                ' prefix digit: period "6" and prefix "1" give "90".
                For indice = 1 To EvidPer1.Length
                    numeroPeriodico = numeroPeriodico & 9
                Next
            End If
            If EvidAPer <> "" Then
                For indice = 1 To EvidAPer.Length
                    numeroPeriodico = numeroPeriodico & 0
                Next
            End If
            ' The string of 9s and 0s converts implicitly to Decimal; the fraction is not reduced,
            ' so 0,333… gives 3/9.
            dp = numeroPeriodico
        End If
    End Function

    ''' <summary>
    ''' Reads num as a fraction "a/b", possibly with decimals on either side, and returns "NoRaz"
    ''' when it is not a rational with a denominator above 1, "RazDispari" when the reduced
    ''' denominator is odd and "RazPari" when it is even, with n and d set. Decimal parts become
    ''' fractions through ConvertiDaDecimale_aFrazione and are cross-multiplied. CalcolaOrdinata
    ''' uses the odd or even answer to decide whether a negative base may be raised to an exponent.
    ''' Example: "0,5" gives n = 1, d = 2 and "RazPari".
    ''' </summary>
    Public Function ValutaNumeriRazionali(ByVal num As String, ByRef n As Decimal, ByRef d As Decimal) As String
        Dim decimaleNum, decimaleDen As Boolean
        Dim temporaneo, separatore As String
        Dim temporaneo2, temporaneo3, Resto1 As Decimal
        Dim indice As Integer
        Dim stringhe As String

        decimaleNum = False
        decimaleDen = False
        stringhe = ""
        temporaneo = ""
        separatore = ""
        indice = 1
        Dim carattere As Char
        ' Text with no "/" and no separator, such as "3" or "x", is rejected at once.
        If (InStr(num, "/") = 0) And (InStr(num, ".") = 0) And (InStr(num, ",") = 0) Then
            ValutaNumeriRazionali = "NoRaz" : Exit Function
        Else
            Do
                ' Splits the characters: before a "/" they build the numerator in stringhe, after
                ' it the denominator in temporaneo. Any character other than digits, "-",
                ' separators, "/" and parentheses returns "NoRaz" at once, so an exponent such as
                ' "x/2" is not classified here.
                carattere = Right(Left(num, indice), 1)
                Select Case carattere
                    Case "-"c, "0"c To "9"c
                        If separatore = "" Then
                            stringhe = stringhe & carattere
                        Else
                            temporaneo = temporaneo & carattere
                        End If
                    ' Both separators become "," before the Decimal conversions below. decimaleNum and
                    ' decimaleDen record a decimal in the numerator and in the denominator.
                    Case "."c, ","c
                        If separatore = "" Then
                            stringhe = stringhe & ","
                            decimaleNum = True
                        Else
                            temporaneo = temporaneo & ","
                            decimaleDen = True
                        End If
                    ' Everything after the first "/" is the denominator; a second "/" only sets
                    ' the same separator again, so its digits continue the denominator.
                    Case "/"c
                        separatore = carattere
                    Case "("c
                        If indice > 1 Then
                            ValutaNumeriRazionali = "NoRaz"
                        End If
                    Case ")"c
                        If indice > num.Length Then
                            ValutaNumeriRazionali = "NoRaz"
                        End If
                    Case Else
                        ValutaNumeriRazionali = "NoRaz" : Exit Function
                End Select
                indice = indice + 1
            Loop Until indice > num.Length
            ' Without decimals the two integer strings are used as they are.
            If (Not decimaleNum) And (Not decimaleDen) Then
            Else
                If decimaleNum And decimaleDen Then
                    ' Both sides decimal: (a/b)/(c/e) becomes (a·e)/(b·c). The first call leaves a
                    ' in stringhe and b in Resto1, the second gives c and e, so stringhe becomes
                    ' a·e and temporaneo b·c.
                    ConvertiDaDecimale_aFrazione(stringhe, temporaneo2, temporaneo3)
                    stringhe = temporaneo2
                    Resto1 = temporaneo3
                    ConvertiDaDecimale_aFrazione(temporaneo, temporaneo2, temporaneo3)
                    stringhe = CDec(stringhe) * temporaneo3
                    temporaneo = Resto1 * temporaneo2
                Else
                    If (Not decimaleNum) Then
                        ' Only the denominator is decimal: a/(c/e) becomes (a·e)/c. Example
                        ' "1/0,5": 0,5 gives 5/10, so the fraction becomes 10/5.
                        ConvertiDaDecimale_aFrazione(temporaneo, temporaneo2, temporaneo3)

                        stringhe = CDec(stringhe) * temporaneo3 : temporaneo = temporaneo2
                    Else
                        ' Only the numerator is decimal: (a/b)/c becomes a/(b·c); with no "/" the
                        ' denominator is just b, so "0,5" gives 5/10.
                        ConvertiDaDecimale_aFrazione(stringhe, temporaneo2, temporaneo3)
                        stringhe = temporaneo2
                        If temporaneo = "" Then
                            temporaneo = temporaneo3
                        Else
                            temporaneo = temporaneo3 * CDec(temporaneo)
                        End If
                    End If
                End If
            End If
            n = stringhe
            d = temporaneo
            ' Halves both parts while both are even, reusing stringhe and temporaneo to hold the
            ' fractional part of each half; after the last pass temporaneo is nonzero exactly when
            ' d is odd.
            Do
                stringhe = n / 2 - Fix(n / 2)
                temporaneo = d / 2 - Fix(d / 2)
                If (CDec(stringhe) = 0) And (CDec(temporaneo) = 0) Then n = n / 2 : d = d / 2
            Loop Until (CDec(stringhe) <> 0) Or (CDec(temporaneo) <> 0)
            ' A denominator of 1 means a whole number, which is reported as "NoRaz" just like
            ' input with no fraction.
            If d = 1 Then
                ValutaNumeriRazionali = "NoRaz" : Exit Function
            Else
                ' Parity is read from the denominator after the shared 2s are removed: "3/4" is
                ' "RazPari", while "2/6" becomes 1/3 and is "RazDispari".
                If CDec(temporaneo) <> 0 Then
                    ValutaNumeriRazionali = "RazDispari"
                Else
                    ValutaNumeriRazionali = "RazPari"
                End If
                ' When n divides d the fraction is written as 1/(d/n): "0,5" reaches this point as
                ' 5/10 and is stored as 1/2.
                If d Mod n = 0 Then
                    d = d / n : n = 1
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks a formula and rewrites it in place through the ByRef argument, returning "OK" or a
    ''' numbered message. It walks the text one character at a time while deleting spaces and
    ''' inserting the implicit "*" (2x, 2(, )(, x2, 2sin( ), so indice1 and lunghezza are adjusted
    ''' after every edit to stay on the character just handled. arg is the variable letter. On the
    ''' first error it jumps to ExitF and returns at once, leaving the text partly rewritten.
    ''' </summary>
    Public Function EspressioneOk(ByRef espressione As String, ByVal arg As String) As String
        Dim carVicino, carPrecedente, carLetto, carattere, coda, nome, testa As String
        Dim lunghezza, indice1, indice4, ctrParentesi As Integer
        Dim errore As String

        carattere = ""
        ' VERIFICO E BONIFICO LA ESPRESSIONE RIVISTA
        espressione = Trim(espressione)
        lunghezza = Len(espressione) ' Lunghezza dell'espressione modificata
        Do
            indice1 = indice1 + 1 ' scorre i caratteri di espressione
            carattere = Right(Left(espressione, indice1), 1) 'prende il carattere in posizione indice

            ' Cases are tested in order and, under Option Compare Text, without regard to case.
            ' Case arg comes before the "e" and function-letter cases, so a variable letter that
            ' also begins a function name is handled as the variable.
            Select Case carattere
                Case " " ' toglie gli spazi vuoti facendone tenendone comunque conto
                    ' Deletes the space, then moves back two so the loop increment lands on the
                    ' character before it, which is checked again against its new neighbour: "2 ("
                    ' becomes "2(" and then "2*(".
                    espressione = Left(espressione, indice1 - 1) & Right(espressione, Len(espressione) - indice1)
                    indice1 = indice1 - 2
                    lunghezza = Len(espressione)
                Case ".", ","
                    ' A separator is kept only at the start of the text or right after a digit;
                    ' elsewhere, as in "+.5", it is deleted.
                    carVicino = Right(Left(espressione, indice1 - 1), 1)
                    If carVicino = "" Then
                    Else
                        If Not ((Asc(carVicino) > 47 And Asc(carVicino) < 58)) Then
                            espressione = Left(espressione, indice1 - 1) & Right(espressione, Len(espressione) - indice1)
                            lunghezza = Len(espressione)
                        End If
                    End If
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    ' gestisce il passaggio 2(, 3X
                    carVicino = Right(Left(espressione, indice1 + 1), 1)
                    ' Inserts "*" after the digit and steps onto it, so the next pass reads the
                    ' "(" or "x" and the new "*" is not checked as an operator.
                    If carVicino = "(" Or carVicino = "x" Or carVicino = "X" Then
                        espressione = Left(espressione, indice1) & "*" & Right(espressione, Len(espressione) - indice1)
                        indice1 = indice1 + 1
                        lunghezza = Len(espressione)
                    End If
                Case arg ' gestisce il passaggio 2x2x,2 sin(2)x sin(2)x(2)
                    carVicino = Right(Left(espressione, indice1 + 1), 1)
                    carPrecedente = Right(Left(espressione, indice1 - 1), 1)
                    ' The variable is followed by a "*" when the next character starts a function
                    ' name (t, c, l, s or a, unless that letter is arg itself), opens a group or
                    ' is a digit, and only when the variable begins a factor (text start, operator
                    ' or "("): "x2" becomes "x*2" and "xsin(1)" becomes "x*sin(1)".
                    If ((StrComp(carVicino, "t") = 0 And Not arg = "t") Or (StrComp(carVicino, "c") = 0 And Not arg = "c") Or (StrComp(carVicino, "l") = 0 And Not arg = "l") Or (StrComp(carVicino, "s") = 0 And Not arg = "s") Or (StrComp(carVicino, "a") = 0 And Not arg = "a") Or (carVicino = "(") Or (Asc(carVicino) > 47 And Asc(carVicino) < 58)) And (carPrecedente = "" Or carPrecedente = "+" Or carPrecedente = "-" Or carPrecedente = "*" Or carPrecedente = "/" Or carPrecedente = "(") Then
                        espressione = Left(espressione, indice1) & "*" & Right(espressione, Len(espressione) - indice1)
                        indice1 = indice1 + 1
                        lunghezza = Len(espressione)
                    End If
                Case "(" 'gestisce il passaggio sin()=sin(0), sen()=sin(0)
                    carVicino = Right(Left(espressione, indice1 + 1), 1)
                    If carVicino = ")" Then
                        ' An empty pair "()" is replaced by a single "0", both parentheses going,
                        ' and the index steps back so the new "0" is read next: "2+()" becomes
                        ' "2+0". Any other "(" raises the open-parenthesis count.
                        espressione = Left(espressione, indice1 - 1) & "0" & Right(espressione, Len(espressione) - indice1 - 1)
                        lunghezza = Len(espressione)
                        indice1 = indice1 - 1
                    Else
                        ctrParentesi = ctrParentesi + 1
                    End If
                Case ")"
                    ' Each ")" lowers the count; a closing parenthesis followed by anything but an
                    ' operator or another parenthesis gets a "*" after it, so ")3" becomes ")*3"
                    ' and ")x" becomes ")*x".
                    ctrParentesi = ctrParentesi - 1 'gestisce il passaggio 3)3, a)(2-3), 3(2x4x2)3
                    carVicino = Right(Left(espressione, indice1 + 1), 1)
                    If Not (carVicino = "+" Or carVicino = "-" Or carVicino = "*" Or carVicino = "/" Or carVicino = "^" Or carVicino = ")" Or carVicino = "(") Then
                        espressione = Left(espressione, indice1) & "*" & Right(espressione, Len(espressione) - indice1)
                        lunghezza = Len(espressione)
                        indice1 = indice1 + 1
                    End If
                    ' Between ")" and "(" a "*" is inserted without stepping past it, so the next
                    ' pass checks the new "*" against the "(" in the operator case.
                    If carVicino = "(" Then
                        espressione = Left(espressione, indice1) & "*" & Right(espressione, Len(espressione) - indice1)
                        lunghezza = Len(espressione)
                    End If
                Case "*", "/", "+", "-", "^"
                    ' gestisce il passaggio 2x2*-3/2^-2-5
                    carVicino = Right(Left(espressione, indice1 + 1), 1)
                    ' Two operators in a row are refused unless the second is "^": input such as
                    ' "2*-3" or "2^-2" returns message 1.
                    If ((carattere = "*" Or carattere = "/" Or carattere = "+" Or carattere = "-" Or carattere = "^") And (carVicino = "/" Or carVicino = "*" Or carVicino = "+" Or carVicino = "-")) Then
                        errore = "1: Espressione non valida (sequenza caratteri " & carattere & carVicino & " non ammessa)"
                        GoTo ExitF
                    End If
                    ' Only "*" and "/" are refused at the very start; a leading "+", "-" or "^"
                    ' passes this check.
                    If ((carattere = "*" Or carattere = "/") And indice1 = 1) Then
                        errore = "2: L'Espressione non può iniziare con  " & carattere
                        GoTo ExitF
                    End If
                    ' After the check above only "^^" can reach this point; one "^" is deleted and
                    ' the index steps back so the remaining one is checked with its new neighbour:
                    ' "2^^3" becomes "2^3".
                    If carattere = carVicino Then
                        espressione = Left(espressione, indice1 - 1) & Right(espressione, Len(espressione) - indice1)
                        lunghezza = Len(espressione)
                        indice1 = indice1 - 1
                    End If
                Case "e", "E"
                    carVicino = Right(Left(espressione, indice1 + 1), 1) 'gestisce il passaggio exp(2^4/(2+4))^x
                    carPrecedente = Right(Left(espressione, indice1 - 1), 1)
                    If carPrecedente = "" Then carPrecedente = " "
                    ' When the character before "e" is neither a digit nor the variable, "e^"
                    ' becomes "exp(": the "^" is dropped and a ")" is appended at the very end of
                    ' the text, so everything after "^" is the argument, as "e^2" becomes
                    ' "exp(2)". indice1 moves to the "p", so the next pass counts the new "(" and
                    ' the appended ")" balances it.
                    If carVicino = "^" And Not (Asc(carPrecedente) > 47 And Asc(carPrecedente) < 58) And Not carPrecedente = arg Then
                        espressione = Left(espressione, indice1) & "xp(" & Right(espressione, Len(espressione) - indice1 - 1) & ")"
                        indice1 = indice1 + 2
                        lunghezza = Len(espressione)
                    Else
                        ' After a digit or the variable the same rewrite adds a "*" first, so
                        ' "2e^x" becomes "2*exp(x)"; the step of 3 again leaves the index on the
                        ' "p".
                        If carVicino = "^" Then 'gestisce il passaggio ...e^(4+2)...=...
                            espressione = Left(espressione, indice1 - 1) & "*exp(" & Right(espressione, Len(espressione) - indice1 - 1) & ")"
                            indice1 = indice1 + 3
                            lunghezza = Len(espressione)
                        Else
                            ' qui gestisce i passaggi exp(2)+...=...
                            coda = Right(espressione, Len(espressione) - indice1 + 1)
                            nome = ""
                            indice4 = 0
                            ' Reads from the "e" up to and including the first "(", or to the end
                            ' when there is none, so nome is "exp(" for a call.
                            Do
                                indice4 = indice4 + 1
                                carLetto = Right(Left(coda, indice4), 1)
                                nome = nome & carLetto
                            Loop Until carLetto = "(" Or indice4 = Len(espressione) + 1
                            ' A call after a digit gets a "*" before it, "2exp(1)" becoming
                            ' "2*exp(1)"; in both call branches the index ends on the "p", so the
                            ' "(" is counted on the next pass.
                            If (nome = "exp(" Or nome = "EXP(") And (Asc(carPrecedente) > 47 And Asc(carPrecedente) < 58) Then
                                espressione = Left(espressione, indice1 - 1) & "*" & Right(espressione, Len(espressione) - indice1 + 1)
                                indice1 = indice1 + indice4 - 1
                                lunghezza = Len(espressione)
                            Else
                                If nome = "exp(" Or nome = "EXP(" Then
                                    indice1 = indice1 + indice4 - 2
                                Else
                                    ' Any other "e" is accepted only as an exponent mark inside a
                                    ' number, between a digit and a digit or sign as in "1e5" or
                                    ' "1e-5"; otherwise, as in "e+1", message 3 is returned.
                                    If (Not (Asc(carVicino) > 47 And Asc(carVicino) < 58) And Not (carVicino = "+") And Not (carVicino = "-")) Or Not (Asc(carPrecedente) > 47 And Asc(carPrecedente) < 58) Then
                                        errore = "3: Espressione non valida"
                                        GoTo ExitF
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case "a", "A", "c", "C", "d", "D", "l", "L", "m", "M", "p", "P", "r", "R", "s", "S", "t", "T"
                    ' Reads the name together with its "(" from the rest of the text; testa keeps
                    ' what came before it, for the "*" insertion below.
                    coda = Right(espressione, Len(espressione) - indice1 + 1)
                    nome = ""
                    testa = Left(espressione, indice1 - 1)
                    indice4 = 0
                    Do
                        indice4 = indice4 + 1
                        carLetto = Right(Left(coda, indice4), 1)
                        nome = nome & carLetto

                    Loop Until carLetto = "(" Or indice4 = Len(espressione) + 1

                    ' The "(" was consumed with the name, so it is counted here; indice1 jumps
                    ' onto it and the next pass starts inside the argument.
                    ctrParentesi = ctrParentesi + 1
                    indice1 = indice1 + indice4 - 1


                    ' Only the listed names pass, compared without case. No listed name starts
                    ' with d, m, p or r, so those letters always give message 4; ceiling( and
                    ' sign( also give message 4 and floor( falls to message 5, while exp( is
                    ' handled by the "e" case.
                    Select Case nome
                        Case "Sinc(", "sinc(", "asin(", "Asin(", "Acos(", "acos(", "Atan(", "atan(", "sin(", "Sen(", "cos(", "Cos(", "tan(", "Tan(", "Ln(", "Log(", "ln(", "log(", "sinh(", "cosh(", "tanh(", "Sinh(", "Cosh(", "Tanh(", "abs(", "Abs(", "sqrt(", "Sqrt(", "cotan(", "cotg("
                            Try
                                ' A name right after a digit gets a "*", so "2sin(x)" becomes
                                ' "2*sin(x)". At the start testa is empty and Asc raises; the
                                ' Catch then leaves the text unchanged.
                                carLetto = Right(testa, 1)
                                If (Asc(carLetto) > 47 And Asc(carLetto) < 58) And Not Right(testa, 1) = "*" And Not Right(testa, 1) = "/" And Not Right(testa, 1) = "+" And Not Right(testa, 1) = "-" And Not Right(testa, 1) = "^" Then
                                    espressione = testa & "*" & coda
                                    lunghezza = Len(espressione)
                                    indice1 = indice1 + 1
                                End If
                            Catch ex As Exception
                            End Try
                        Case Else
                            errore = "4: Espressione non valida. Si ricorda di usare " & arg & " come variabile"
                            GoTo ExitF
                    End Select
                Case "" ' espressione vuota: il messaggio 7 viene dato dopo il ciclo
                Case Else
                    errore = "5: Espressione non valida"
                    GoTo ExitF
            End Select
        Loop Until indice1 = lunghezza Or lunghezza = 0
        ' Every "(" counted, whether alone or after a function name, must be matched by a ")"; a
        ' nonzero balance gives message 6.
        If ctrParentesi = 0 Then
            errore = "OK"
        Else
            errore = "6: Ricontrollare le parentesi"
        End If
        ' Empty text is tested last so that its message replaces any other outcome.
        If carattere = "" Then errore = "7: Nessun carattere inserito"

ExitF:
        ' Every error branch jumps here; the number at the start of the message tells which check
        ' failed.
        Return errore

    End Function


    ''' <summary>
    ''' Evaluates the normalised formula str at x = ascissa and returns the value as text, NaN where
    ''' it is not a real number. Finished additive terms collect in sumAll and a running product or
    ''' quotient in sumParz. The current operand is in ordinate and the operand just read is in
    ''' prodPartiz. sign is the pending operator and segnoPrec is the one before it. When the call
    ''' starts after a "(", indice reports how far it read.
    ''' </summary>
    Public Function CalcolaOrdinata(ByVal str As String, ByVal ascissa As Double, ByRef indice As Integer) As String
        ' errore carries the result as text: "NaN" when a value is not real, otherwise sumAll
        ' converted at the end; it stays empty only when the overflow message box has been shown.
        Dim errore As String
        Dim Carattere As Char
        Dim sign, segnoPrec, stringaSecondaria As String
        Dim ordinate, prodPartiz, sumAll As Double
        Dim sumTemp, prodTemp, subTemp, sumParz As Double
        Dim ordinateA, ordinate_ As Double
        ' n and d receive the reduced exponent fraction from ValutaNumeriRazionali; the numerator
        ' n decides the sign of an odd root of a negative base.
        Dim n, d As Decimal
        Dim parola, analisi, stringheA As String
        Dim indice1, indice3 As Integer

        parola = ""
        sign = ""
        indice1 = 1
        errore = ""

        ' Each pass handles the token at indice1 and moves past it; some cases set indice1 to
        ' Len(str) + 1 to stop the scan, either at a ")" that ends this level or after an error.
        Do
            Carattere = Right(Left(str, indice1), 1)
            Select Case Carattere
                Case ","c, "."c, "0"c To "9"c, "X"c, "x"c ' gestisce i numeri e la variabile
                    analisi = Right(Left(str, indice1 + 1), 1)
                    ' The variable takes the abscissa. Digits build parola and ordinate holds the
                    ' number read so far, converted at each digit: "12" gives 1, then 12. parola
                    ' is emptied only by the operator case, which reads later operands itself, so
                    ' this branch mainly reads the first operand of str.
                    If Carattere = "x" Or Carattere = "X" Then
                        ordinate = ascissa
                    Else
                        If analisi <> "e" And analisi <> "E" Then
                            If Carattere = "." Then
                                Carattere = ","c
                            End If
                            parola = parola & Carattere
                            ' A number that starts with a separator, such as ",5", counts as 0
                            ' until its first digit arrives.
                            If parola = "," Or parola = "." Then
                                ordinate = 0
                            Else
                                Try
                                    ordinate = parola
                                Catch ex As Exception
                                    ' When converting parola throws, a message box is shown and
                                    ' the still empty errore is returned at once.
                                    MsgBox("Valore numerico inserito troppo elevato")
                                    GoTo Exitf
                                End Try
                            End If
                        Else
                            ' A digit followed by "e" is read in scientific form: the digit, the
                            ' "e" and the next character (sign or digit), then any digits and
                            ' separators that follow, skipping spaces; "1e-5" gives 1E-05. The
                            ' final step back leaves indice1 on the last character read, ready for
                            ' the common increment.
                            parola = parola & Carattere
                            indice1 = indice1 + 1
                            Carattere = Right(Left(str, indice1), 1)
                            parola = parola & Carattere
                            indice1 = indice1 + 1
                            Carattere = Right(Left(str, indice1), 1)
                            parola = parola & Carattere
                            indice1 = indice1 + 1
                            Carattere = Right(Left(str, indice1), 1)
                            Do While ((Asc(Carattere) > 47 And Asc(Carattere) < 58) Or Carattere = "." Or Carattere = "," Or Carattere = " ") And indice1 <= Len(str)
                                If (Asc(Carattere) > 47 And Asc(Carattere) < 58) Or Carattere = "." Or Carattere = "," Then
                                    parola = parola & Carattere
                                End If
                                indice1 = indice1 + 1
                                Carattere = Right(Left(str, indice1), 1)
                            Loop
                            If Not Carattere = "e" And Not Carattere = "e" Then
                                ordinate = parola
                                indice1 = indice1 - 1
                            End If
                        End If
                    End If

                    ' At the last character no later operator will add the operand in, so it goes
                    ' into sumAll now: for str = "5" the result is "5".
                    If indice1 = Len(str) Then
                        sumAll = sumAll + ordinate
                    End If
                    indice1 = indice1 + 1
                Case "("c ' gestisce le sottoespressioni tra parentesi
                    ' How the value of a "( … )" group joins the formula depends on the operator
                    ' pending before it.
                    Select Case sign
                        Case "+", "-"
                            ' A pending + or - first adds the previous operand to sumAll. The
                            ' recursive call receives the text after "(", and indice + indice1 is
                            ' then the character after the matching ")": for "2*(3+1)-1" the call
                            ' stops at position 4 of "3+1)-1", reports 5, and the scan resumes at
                            ' 3 + 5 = 8, the "-".
                            sumAll = sumAll + ordinate
                            stringheA = Right(str, Len(str) - indice1)
                            subTemp = CalcolaOrdinata(stringheA, ascissa, indice)
                            indice1 = indice + indice1
                            If Not (Double.IsNaN(subTemp)) Then
                                analisi = Right(Left(str, indice1), 1)
                                ' If "^" follows, the group is a base: its sign is parked in
                                ' sumParz as 1 or -1 and sign becomes "*", so the power case
                                ' multiplies it back after raising. "1-(2)^2" thus gives 1 +
                                ' (-1)·4 = -3.
                                If analisi <> "^" Then
                                    If sign = "+" Then
                                        ordinate = subTemp
                                    Else
                                        ordinate = -subTemp
                                    End If
                                Else
                                    ordinate = subTemp
                                    If sign = "+" Then
                                        sumParz = 1
                                    End If
                                    If sign = "-" Then
                                        sumParz = -1
                                    End If
                                    sign = "*"
                                End If
                                ' If the group ends str nothing later will add it, so it is added
                                ' now.
                                If indice1 = Len(str) + 1 Then
                                    sumAll = sumAll + ordinate
                                    ordinate = 0
                                End If
                            Else
                                ' A NaN inside the group makes the whole result NaN and ends the
                                ' scan.
                                errore = Double.NaN
                                indice1 = Len(str) + 1
                            End If
                        Case "*", "/"
                            ' First group of a product: ordinate times or over the group value
                            ' goes to sumParz. If "^" follows, ordinate is parked in sumParz
                            ' instead and the group becomes the base for the power case.
                            If sumParz = 0 Then
                                stringheA = Right(str, Len(str) - indice1)
                                sumTemp = CalcolaOrdinata(stringheA, ascissa, indice)
                                If Not (Double.IsNaN(sumTemp)) Then
                                    prodTemp = sumTemp
                                    indice1 = indice + indice1
                                    analisi = Right(Left(str, indice1), 1)
                                    If analisi <> "^" Then

                                        If sign = "*" Then
                                            sumParz = ordinate * prodTemp
                                        Else
                                            sumParz = ordinate / prodTemp
                                        End If
                                        ordinate = 0
                                    Else
                                        sumParz = ordinate
                                        ordinate = prodTemp
                                    End If
                                    prodTemp = 0
                                Else
                                    errore = Double.NaN
                                    sumParz = ordinate
                                    ordinate = prodTemp

                                    indice1 = Len(str) + 1
                                End If
                            Else
                                stringheA = Right(str, Len(str) - indice1)
                                ' The nested text is evaluated twice. The first call only screens
                                ' for a value that is not real (NaN); the second supplies it and sets
                                ' indice.
                                If Not Double.IsNaN(CalcolaOrdinata(stringheA, ascissa, indice)) Then
                                    prodTemp = CalcolaOrdinata(stringheA, ascissa, indice)
                                    indice1 = indice + indice1
                                    analisi = Right(Left(str, indice1), 1)
                                    If analisi <> "^" Then
                                        If sign = "*" Then
                                            sumParz = prodTemp * sumParz
                                        Else
                                            sumParz = sumParz / prodTemp
                                        End If
                                    Else
                                        ordinate = prodTemp
                                    End If

                                Else
                                    errore = Double.NaN
                                    indice1 = Len(str) + 1
                                End If
                            End If
                            ' The product or quotient is complete at the end of str or before a +
                            ' or -, and is then added to sumAll.
                            If indice1 = Len(str) + 1 Or analisi = "+" Or analisi = "-" Then
                                sumAll = sumAll + sumParz
                                sumParz = 0
                            End If
                        Case Else
                            ' With no pending operator, as at the start or right after a power,
                            ' the group simply becomes the current operand.
                            stringheA = Right(str, Len(str) - indice1)
                            sumTemp = CalcolaOrdinata(stringheA, ascissa, indice)
                            If Not (Double.IsNaN(sumTemp)) Then
                                ordinate = sumTemp
                                indice1 = indice + indice1
                                If indice1 = Len(str) + 1 Then
                                    sumAll = sumAll + ordinate
                                    sumParz = 0
                                    ordinate = 0
                                End If
                            Else
                                errore = Double.NaN
                                indice1 = Len(str) + 1
                            End If
                    End Select

                Case ")"c
                    ' A ")" ends this recursion level: pending terms are added to sumAll and
                    ' indice is set one past the ")" position, which the caller adds to its own
                    ' index.
                    indice = indice1
                    indice1 = Len(str) + 1
                    If Not ordinate = 0 Then
                        sumAll = sumAll + ordinate
                    End If
                    If Not sumParz = 0 Then
                        sumAll = sumAll + sumParz
                    End If
                    indice = indice + 1
                Case "^"c
                    ' Collects the exponent text after "^": it stops at a +, -, * or / at depth
                    ' zero, at the end of str, or at a ")" that closes an outer group. That ")" is
                    ' not consumed, because the index advances only while the depth is 0 or more,
                    ' so the ")" case still sees it. Spaces are dropped; "2^3*4" takes "3" as the
                    ' exponent.
                    indice3 = 0
                    segnoPrec = sign
                    sign = Carattere
                    stringaSecondaria = ""
                    indice1 = indice1 + 1
                    Carattere = Right(Left(str, indice1), 1)
                    Do
                        If Carattere = "(" Then indice3 = indice3 + 1
                        If Carattere = ")" Then indice3 = indice3 - 1
                        If indice3 >= 0 Then
                            If Carattere <> " " Then
                                stringaSecondaria = stringaSecondaria & Carattere
                            End If
                            indice1 = indice1 + 1
                        End If
                        Carattere = Right(Left(str, indice1), 1)
                    Loop Until indice1 >= Len(str) + 1 Or (Carattere = "+" And indice3 = 0) Or (Carattere = "-" And indice3 = 0) Or (Carattere = "*" And indice3 = 0) Or (Carattere = "/" And indice3 = 0) Or indice3 = -1


                    If Not stringaSecondaria = "^" Then
                        ' The exponent is classified first from its text, as "1/3", and if that
                        ' fails from its computed value, whose long decimal text may reveal a
                        ' repeating fraction; it is evaluated with the same abscissa as the base.
                        stringheA = ValutaNumeriRazionali(stringaSecondaria, n, d)
                        ordinateA = CalcolaOrdinata(stringaSecondaria, ascissa, indice)
                        If stringheA = "NoRaz" Then stringheA = ValutaNumeriRazionali(ordinateA, n, d)
                        If Not stringheA = "RazDispari" Then ' se effettivamente non è razionale, verifica inoltre se è razionale o non razionle
                            If (stringheA = "NoRaz") Then ' L'ESPONENTE è un numero reale o complesso. L'ELEVAMENTO A POTENZA VA FATTO SOLO SE IL RISULTATO DELLA FUNZIONE PRECEDENTE è UN NUMERO REALE.....
                                If Not Double.IsNaN(ordinateA) Then 'VERIFICA SE L'ESPONENTE è UN NUMERO REALE
                                    ' segnoPrec "-" means the minus before the base has not been
                                    ' applied yet, so it is applied after the power: "1-2^2" gives
                                    ' 1 + -(4) = -3. A pending product or quotient in sumParz then
                                    ' takes the power as its last factor.
                                    If Not segnoPrec = "-" Then ordinate = ordinate ^ ordinateA
                                    If segnoPrec = "-" Then ordinate = -(ordinate ^ ordinateA)
                                    If Not sumParz = 0 Then
                                        If segnoPrec = "*" Then
                                            ordinate = sumParz * ordinate
                                        End If
                                        If segnoPrec = "/" Then
                                            ordinate = sumParz / ordinate
                                        End If

                                        sumParz = 0
                                    End If
                                    ' At the end of str the finished term goes into sumAll here,
                                    ' since no later token will add it.
                                    If indice1 >= Len(str) + 1 Then sumAll = sumAll + ordinate
                                Else
                                    errore = Double.NaN
                                    indice1 = Len(str) + 1
                                End If
                            Else
                                ' With an even reduced denominator, as in 1/2, only a base of 0 or
                                ' more is raised. Otherwise the result is NaN
                                ' and the scan stops.
                                If Not Double.IsNaN(ordinateA) And ordinate >= 0 Then
                                    If Not segnoPrec = "-" Then ordinate = ordinate ^ ordinateA
                                    If segnoPrec = "-" Then ordinate = -(ordinate ^ ordinateA)
                                    If Not sumParz = 0 Then
                                        If segnoPrec = "*" Then
                                            ordinate = sumParz * ordinate
                                        End If
                                        If segnoPrec = "/" Then
                                            ordinate = sumParz / ordinate
                                        End If

                                        sumParz = 0
                                    End If
                                    If indice1 >= Len(str) + 1 Then sumAll = sumAll + ordinate
                                Else
                                    errore = Double.NaN
                                    indice1 = Len(str) + 1
                                End If
                            End If
                        Else
                            ' Odd reduced denominator, as in 1/3: a positive base is raised
                            ' directly, and a negative one is allowed too. Its magnitude is raised
                            ' and the result is negative when the numerator n is odd, so
                            ' (-8)^(1/3) gives -2 and (-8)^(2/3) gives 4.
                            If ordinate > 0 Then
                                If Not segnoPrec = "-" Then
                                    ordinate = ordinate ^ ordinateA
                                Else
                                    ordinate = -(ordinate ^ ordinateA)
                                End If
                            Else
                                ordinate = -ordinate
                                ' Convert.ToInt64 turns n/2 into a whole number, so the equality
                                ' holds only when n is even.
                                If Not segnoPrec = "-" And Not CType(Convert.ToInt64(n / 2), Decimal) = n / 2 Then
                                    ordinate = -(ordinate ^ ordinateA)
                                Else
                                    ordinate = (ordinate) ^ ordinateA
                                End If
                            End If
                            ' A pending product or quotient takes the power as its last factor, as
                            ' in the other two branches.
                            If Not sumParz = 0 Then
                                If segnoPrec = "*" Then
                                    ordinate = sumParz * ordinate
                                End If
                                If segnoPrec = "/" Then
                                    ordinate = sumParz / ordinate
                                End If

                                sumParz = 0
                            End If
                            If indice1 >= Len(str) + 1 Then sumAll = sumAll + ordinate
                        End If
                    End If
                ' An operator is handled together with the operand right after it, which is read
                ' here into prodPartiz: digits with "." turned into ",", an exponent "e" with its
                ' sign, or the variable. A "-" is folded into the operand unless "^" follows, so
                ' that "-2^2" raises 2 first.
                Case "*"c, "+"c, "-"c, "/"c ' gestisce i passaggi 2x2*-3^-2-5
                    segnoPrec = sign
                    sign = Carattere
                    indice1 = indice1 + 1

                    parola = ""
                    Carattere = Right(Left(str, indice1), 1)
                    ' A single space after the operator is skipped.
                    If (Carattere = " ") Then
                        indice1 = indice1 + 1
                        Carattere = Right(Left(str, indice1), 1)
                    End If
                    If Not Carattere = "x" And Not Carattere = "X" Then


                        ' Reads the operand digits; an "e" followed by an optional sign continues
                        ' the number, so "2*1e-3" reads 1e-3 as one operand.
                        While ((Asc(Carattere) > 47 And Asc(Carattere) < 58) Or Carattere = "," Or Carattere = ".") _
                            And indice1 <= Len(str)
                            ' Trasforma i punti in virgole
                            If Carattere = "." Then
                                Carattere = ","c
                            End If

                            parola = parola & Carattere
                            indice1 = indice1 + 1
                            Carattere = Right(Left(str, indice1), 1)
                            If Carattere = "e" Then
                                parola = parola & Carattere
                                indice1 = indice1 + 1
                                Carattere = Right(Left(str, indice1), 1)
                                If Carattere = "+" Or Carattere = "-" Then
                                    parola = parola & Carattere
                                    indice1 = indice1 + 1
                                    Carattere = Right(Left(str, indice1), 1)
                                End If
                            End If
                        End While
                        If Not parola = "" Then
                            prodPartiz = CType(parola, Double)
                            ' The sign is joined to the text before conversion, so "-" and "5"
                            ' give -5; when "^" follows, the base stays positive and the power
                            ' case applies the minus.
                            If sign = "-" And Not Carattere = "^" Then
                                prodPartiz = (sign & parola)
                            End If
                        End If
                    Else
                        ' The variable as operand: its value is the abscissa, negated after "-"
                        ' unless a power follows.
                        indice1 = indice1 + 1
                        Carattere = Right(Left(str, indice1), 1)
                        ' For "-x" followed by "^" the minus is parked as a factor -1 in ordinate
                        ' and sign becomes "*", so the branch below moves it into sumParz and the
                        ' power case multiplies the power by it. With x = 3, "1-x^2" gives 1 +
                        ' (-1)·9 = -8.
                        If sign = "-" Then
                            If Not Carattere = "^" Then
                                prodPartiz = -ascissa
                            Else
                                sumAll = sumAll + ordinate
                                ordinate = -1
                                prodPartiz = ascissa
                                segnoPrec = sign
                                sign = "*"
                            End If
                        Else
                            prodPartiz = ascissa
                        End If
                    End If

                    ' When the operand ends str or is closed by ")", the term is finished now: a
                    ' product or quotient folds prodPartiz into sumParz and adds it to sumAll, and
                    ' a sum adds ordinate + prodPartiz, the operand already carrying its sign.
                    If indice1 = Len(str) + 1 Or Carattere = ")" Then

                        If sign = "*" Or sign = "/" Then

                            If sumParz = 0 Then
                                If sign = "*" Then
                                    sumParz = ordinate * prodPartiz
                                Else
                                    sumParz = ordinate / prodPartiz
                                End If
                                ordinate = 0
                                prodPartiz = 0
                                If indice1 = Len(str) + 1 Or Carattere = ")" Then
                                    sumAll = sumAll + sumParz
                                    sumParz = 0
                                End If
                            Else
                                If sign = "*" Then
                                    sumParz = sumParz * prodPartiz
                                Else
                                    sumParz = sumParz / prodPartiz
                                End If
                                prodPartiz = 0
                                sumAll = sumAll + sumParz
                                sumParz = 0
                            End If

                        End If
                        If sign = "+" Or sign = "-" Then
                            prodTemp = ordinate + prodPartiz
                            sumAll = sumAll + prodTemp
                            ordinate = 0 : prodPartiz = 0 : prodTemp = 0
                        End If
                    Else
                        ' More follows. A + or - operand that starts a product or a power moves
                        ' into ordinate after the previous operand is added: in "1+2*3" sumAll
                        ' gets 1 and ordinate becomes 2, and the final result is 7.
                        If (sign = "+" Or sign = "-") And (Carattere = "*" Or Carattere = "/" Or Carattere = "^") Then
                            sumAll = sumAll + ordinate
                            ordinate = prodPartiz
                            prodPartiz = 0
                        End If
                        ' Before a power, the product so far goes to sumParz and the new operand
                        ' becomes the base, so "2*3^2" raises 3 to get 9 and then multiplies,
                        ' giving 18.
                        If (sign = "*" Or sign = "/") And Carattere = "^" Then
                            If Not ordinate = 0 And sumParz = 0 Then
                                sumParz = ordinate : ordinate = prodPartiz : prodPartiz = 0
                            End If
                            If ordinate = 0 And Not sumParz = 0 Then ordinate = prodPartiz
                        End If
                        ' A chain of * and / is folded left to right into sumParz, the first pair
                        ' from ordinate and later ones from sumParz: "2*3*4" gives 6, then 24.
                        If (sign = "*" Or sign = "/") And (Carattere = "*" Or Carattere = "/") Then
                            If sumParz = 0 Then
                                If sign = "*" Then
                                    sumParz = ordinate * prodPartiz
                                Else
                                    sumParz = ordinate / prodPartiz
                                End If
                                ordinate = 0 : prodPartiz = 0
                            Else
                                If sign = "*" Then
                                    sumParz = sumParz * prodPartiz
                                Else
                                    sumParz = sumParz / prodPartiz
                                End If
                                prodPartiz = 0
                            End If

                        End If
                        ' The same folding, after which the + or - ends the product and it goes
                        ' into sumAll.
                        If (sign = "*" Or sign = "/") And (Carattere = "+" Or Carattere = "-") Then
                            If sumParz = 0 Then
                                If sign = "*" Then
                                    sumParz = ordinate * prodPartiz
                                Else
                                    sumParz = ordinate / prodPartiz
                                End If
                                ordinate = 0 : prodPartiz = 0
                            Else
                                If sign = "*" Then
                                    sumParz = sumParz * prodPartiz
                                Else
                                    sumParz = sumParz / prodPartiz
                                End If
                                prodPartiz = 0
                            End If
                            sumAll = sumAll + sumParz
                            sumParz = 0

                        End If
                        ' Between two additive operators the operand joins sumAll directly:
                        ' "1+2-3" gives 3 and then 0.
                        If (sign = "+" Or sign = "-") And (Carattere = "+" Or Carattere = "-") Then
                            prodTemp = ordinate + prodPartiz
                            sumAll = sumAll + prodTemp
                            ordinate = 0 : prodPartiz = 0 : prodTemp = 0
                        End If
                    End If

                Case " "c ' toglie gli spazi vuoti facendone tenendone comunque conto
                    indice1 = indice1 + 1
                Case "a"c, "A"c, "c"c, "C"c, "d"c, "D"c, "e"c, "E"c, "l"c, "L"c, "m"c, "M"c, "p"c, "P"c, "r"c, "R"c, "s"c, "S"c, "t"c, "T"c

                    ' A letter starts a function name, read up to its "(" so parola becomes for
                    ' example "sin(". The argument is evaluated recursively and ValutaFunzione
                    ' applies the function; the value then joins the formula like a parenthesised
                    ' group, under the pending sign.
                    parola = Carattere
                    Do
                        indice1 = indice1 + 1
                        Carattere = Right(Left(str, indice1), 1)
                        parola = parola & Carattere
                    Loop Until Carattere = "(" Or indice1 = Len(str) + 1
                    If Not indice1 = Len(str) + 1 Then
                        stringheA = Right(str, Len(str) - indice1)
                        ' The argument text starts after the "("; the recursive call stops at the
                        ' matching ")" and sets indice for the resume below.
                        ordinate_ = ValutaFunzione(parola, CalcolaOrdinata(stringheA, ascissa, indice))
                        If Not Double.IsNaN(ordinate_) Then
                            prodTemp = ordinate_
                        Else
                            errore = ordinate_
                            indice1 = Len(str) + 1
                        End If

                        ' indice + indice1 lands on the character after the call's ")", as for a
                        ' group.
                        indice1 = indice + indice1 'indice torna a variare
                        ' At the start of str the function value becomes the current operand.
                        If sign = "" Then
                            ordinate = prodTemp
                            If indice1 = Len(str) + 1 Then
                                sumAll = sumAll + ordinate
                                sumParz = 0
                                ordinate = 0
                            End If
                        End If
                        Carattere = Right(Left(str, indice1), 1)
                        If sign = "+" Or sign = "-" Then
                            sumAll = sumAll + ordinate
                            If sign = "+" Then
                                ordinate = prodTemp
                            Else
                                ' As with groups, a minus before a function that is raised to a
                                ' power is not applied to the value here but by the power case.
                                If Not Carattere = "^" Then
                                    ordinate = -prodTemp
                                Else
                                    ordinate = prodTemp
                                End If
                            End If
                            If indice1 = Len(str) + 1 Then
                                sumAll = sumAll + ordinate
                                sumParz = 0
                                ordinate = 0
                            End If
                        End If
                        ' After * or / the function value joins the running product exactly as a
                        ' group value does, becoming the base instead when "^" follows.
                        If sign = "*" Or sign = "/" Then
                            analisi = Right(Left(str, indice1), 1)
                            If sumParz = 0 Then
                                If Not analisi = "^" Then
                                    If sign = "*" Then
                                        sumParz = ordinate * prodTemp
                                    Else
                                        sumParz = ordinate / prodTemp
                                    End If
                                    ordinate = 0
                                    prodTemp = 0
                                Else
                                    sumParz = ordinate
                                    ordinate = prodTemp
                                End If
                            Else
                                If Not analisi = "^" Then
                                    If sign = "*" Then
                                        sumParz = sumParz * prodTemp
                                    Else
                                        sumParz = sumParz / prodTemp
                                    End If
                                Else
                                    ordinate = prodTemp
                                End If
                            End If
                            If indice1 = Len(str) + 1 Or analisi = "+" Or analisi = "-" Then
                                sumAll = sumAll + sumParz
                                sumParz = 0
                            End If
                        End If
                    End If
                    prodTemp = 0

                Case Else
                    indice1 = Len(str) + 1 'ignora tutti i caratteri al di là delle variabili ammesse e dei numeri
            End Select
        Loop Until indice1 > Len(str)

        ' With no error recorded, the accumulated sum is returned as text.
        If errore = "" Then errore = sumAll
Exitf:
        Return errore
    End Function

    ''' <summary>
    ''' Applies the function whose name appears in Espressione, for example "sin(", to Risultato.
    ''' Each test is an independent substring search that ignores case, and a later match overwrites
    ''' an earlier one, so names containing a shorter one are tested after it: "asin(" first matches
    ''' "sin(" and is then replaced by Math.Asin, and likewise acos after cos, atan and cotan after
    ''' tan. A name that matches none returns 0.
    ''' </summary>
    Public Function ValutaFunzione(ByVal Espressione As String, ByVal Risultato As Double) As Double
        If Not InStr(Espressione, "Abs(") = 0 Or Not InStr(Espressione, "abs(") = 0 Or Not InStr(Espressione, "ABS(") = 0 Then
            ValutaFunzione = Math.Abs(Risultato)
        End If
        If Not InStr(Espressione, "Ceiling(") = 0 Or Not InStr(Espressione, "ceiling(") = 0 Then
            ValutaFunzione = Math.Ceiling(Risultato)
        End If
        If Not InStr(Espressione, "Cos(") = 0 Or Not InStr(Espressione, "cos(") = 0 Or Not InStr(Espressione, "COS(") = 0 Then
            ValutaFunzione = Math.Cos(Risultato)
            If ValutaFunzione > 1 Then ValutaFunzione = 1
        End If
        If Not InStr(Espressione, "Cosh(") = 0 Or Not InStr(Espressione, "cosh(") = 0 Or Not InStr(Espressione, "COSH(") = 0 Then
            ValutaFunzione = Math.Cosh(Risultato)
        End If
        If Not InStr(Espressione, "Exp(") = 0 Or Not InStr(Espressione, "exp(") = 0 Or Not InStr(Espressione, "EXP(") = 0 Then
            ValutaFunzione = Math.Exp(Risultato)
        End If
        If Not InStr(Espressione, "Floor(") = 0 Or Not InStr(Espressione, "floor(") = 0 Then
            ValutaFunzione = Math.Floor(Risultato)
        End If
        If Not InStr(Espressione, "Ln(") = 0 Or Not InStr(Espressione, "ln(") = 0 Or Not InStr(Espressione, "LN(") = 0 Then
            ValutaFunzione = Math.Log(Risultato)
        End If
        ' Ln is the natural logarithm and Log the base-10 one; ValutaDerivataFunzione
        ' differentiates them to match.
        If Not InStr(Espressione, "Log(") = 0 Or Not InStr(Espressione, "log(") = 0 Or Not InStr(Espressione, "LOG(") = 0 Then
            ValutaFunzione = Math.Log10(Risultato)
        End If
        If Not InStr(Espressione, "Sign(") = 0 Or Not InStr(Espressione, "sign(") = 0 Then
            ValutaFunzione = Math.Sign(Risultato)
        End If
        If Not InStr(Espressione, "Sin(") = 0 Or Not InStr(Espressione, "sen(") = 0 Or Not InStr(Espressione, "SIN(") = 0 Then
            ValutaFunzione = Math.Sin(Risultato)
            If ValutaFunzione > 1 Then ValutaFunzione = 1
        End If
        If Not InStr(Espressione, "Sinh(") = 0 Or Not InStr(Espressione, "sinh(") = 0 Or Not InStr(Espressione, "SINH(") = 0 Then
            ValutaFunzione = Math.Sinh(Risultato)
        End If
        If Not InStr(Espressione, "Sqrt(") = 0 Or Not InStr(Espressione, "sqrt(") = 0 Or Not InStr(Espressione, "SQRT(") = 0 Then
            ' The square root of a negative number is reported as NaN, which stops the evaluation
            ' in CalcolaOrdinata.
            If Risultato >= 0 Then
                ValutaFunzione = Math.Sqrt(Risultato)
            Else
                ValutaFunzione = [Double].NaN
            End If
        End If
        If Not InStr(Espressione, "Tan(") = 0 Or Not InStr(Espressione, "tan(") = 0 Or Not InStr(Espressione, "TAN(") = 0 Then
            ValutaFunzione = Math.Tan(Risultato)
        End If
        If Not InStr(Espressione, "Tanh(") = 0 Or Not InStr(Espressione, "tanh(") = 0 Or Not InStr(Espressione, "TANH(") = 0 Then
            ValutaFunzione = Math.Tanh(Risultato)
        End If

        If Not InStr(Espressione, "CoTan(") = 0 Or Not InStr(Espressione, "cotan(") = 0 _
            Or Not InStr(Espressione, "Cotg(") = 0 Or Not InStr(Espressione, "cotg(") = 0 Or Not InStr(Espressione, "COTAN(") = 0 Then
            ' Cotangent as 1/tan; at 0 the tangent is 0 and the Double division gives infinity.
            ValutaFunzione = 1.0 / Math.Tan(Risultato)
        End If

        If Not InStr(Espressione, "Acos(") = 0 Or Not InStr(Espressione, "acos(") = 0 Or Not InStr(Espressione, "ACOS(") = 0 Then
            ValutaFunzione = Math.Acos(Risultato)
        End If
        If Not InStr(Espressione, "Asin(") = 0 Or Not InStr(Espressione, "asin(") = 0 Or Not InStr(Espressione, "ASIN(") = 0 Then
            ValutaFunzione = Math.Asin(Risultato)
        End If
        If Not InStr(Espressione, "Atan(") = 0 Or Not InStr(Espressione, "atan(") = 0 Or Not InStr(Espressione, "ATAN(") = 0 Then
            ValutaFunzione = Math.Atan(Risultato)
        End If
        If Not InStr(Espressione, "Sinc(") = 0 Or Not InStr(Espressione, "sinc(") = 0 Then
            ' sin(t)/t has limit 1 at 0, which replaces the 0/0 division there.
            If Not Risultato = 0 Then
                ValutaFunzione = Math.Sin(Risultato) / Risultato
            Else

                ValutaFunzione = 1

            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the derivative of str with respect to variabile as text, or "" when the variable does
    ''' not occur, "" standing for a zero derivative throughout. A term is held as a first factor
    ''' termFun with derivative derivataArg and a second factor prodPartiz with derivative partSign;
    ''' the product and quotient rules combine them through ProdSimb, DivSimb, SommaSimb and
    ''' SottrSimb, and each finished term is added to sumAll. Groups, exponents and function
    ''' arguments are differentiated by recursion, and indice returns how far the text was read.
    ''' </summary>
    Public Function CalcolaDerivataSimbolica(ByVal str As String, ByRef indice As Integer, ByVal variabile As String) As String
        Dim derivataSimb As String
        Dim temp, derivataInt As String
        Dim subTemp, partSign, termFun, derivataArg As String
        Dim Carattere As Char
        Dim sign, segnoPrec, prodPartiz, funzStr, sumAll As String
        Dim argFun As String
        Dim parentesi As Short
        Dim indice1 As Integer

        ' The test is a plain substring search that ignores case, so the variable letter inside a
        ' function name also passes it.
        If InStr(str, variabile) <> 0 Then
            sumAll = ""
            funzStr = ""
            partSign = ""
            prodPartiz = ""
            termFun = ""
            derivataArg = ""
            sign = ""
            segnoPrec = ""
            indice1 = 1
            Do
                Carattere = Right(Left(str, indice1), 1)
                Select Case Carattere
                    Case "0"c To "9"c, "."c, ","c
                        ' Reads a number, including an exponent part such as "1e-5"; temp is the
                        ' character after it and decides where the number goes.
                        funzStr = funzStr & Carattere
                        indice1 = indice1 + 1
                        temp = Right(Left(str, indice1), 1)
                        If temp = "e" Or temp = "E" Then
                            indice1 = indice1 + 1
                            funzStr = funzStr & temp
                            Carattere = Right(Left(str, indice1), 1)
                            funzStr = funzStr & Carattere
                            indice1 = indice1 + 1
                            Carattere = Right(Left(str, indice1), 1)
                            If (Asc(Carattere) > 47 And Asc(Carattere) < 58) Then
                                funzStr = funzStr & Carattere
                                indice1 = indice1 + 1
                            End If
                            temp = Right(Left(str, indice1), 1)
                        End If
                        ' After * or / the number is the second factor if a first exists,
                        ' otherwise the first; its derivative stays empty because it is constant.
                        If sign = "*" Or sign = "/" Then
                            If Not termFun = "" Then
                                prodPartiz = funzStr
                                partSign = ""
                            Else
                                termFun = funzStr
                                derivataArg = ""
                            End If
                            funzStr = ""
                        End If
                        ' A number that starts a product or power becomes the first factor, taking
                        ' a preceding minus unless "^" follows, so "-3*x" gets termFun "-3" and
                        ' derivative "-3".
                        If (sign = "+" Or sign = "-" Or sign = "") And (temp = "*" Or temp = "/" Or temp = "^") Then
                            termFun = funzStr
                            If sign = "-" And Not temp = "^" Then
                                termFun = "-" & termFun
                            End If
                            derivataArg = ""
                            funzStr = ""
                        End If
                        ' A lone constant term adds nothing to the derivative and is dropped.
                        If temp = "+" Or temp = "-" Then
                            funzStr = ""
                        End If
                        ' At the end of str the last product or quotient is finished: (f·g)' =
                        ' f·g' + g·f' and (f/g)' = f'/g - f·g'/g², with the empty-derivative cases
                        ' leaving out the zero parts.
                        If indice1 > Len(str) Then
                            If sign = "*" Then
                                If derivataArg = "" And Not partSign = "" Then
                                    sumAll = SommaSimb(sumAll, ProdSimb(termFun, partSign))
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, ProdSimb(prodPartiz, derivataArg))
                                End If
                                If Not partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg)))
                                End If
                            End If
                            If sign = "/" Then
                                If derivataArg = "" And Not partSign = "" Then
                                    sumAll = SottrSimb(sumAll, DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2"))

                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, DivSimb(derivataArg, prodPartiz))
                                End If
                                If Not partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2")))
                                End If
                            End If
                        End If
                    Case variabile
                        ' The variable itself has derivative "1", an Integer stored in a String.
                        ' Where it goes depends on the pending sign and on temp, the character
                        ' after it.
                        indice1 = indice1 + 1
                        temp = Right(Left(str, indice1), 1)
                        If (sign = "*" Or sign = "/") And (temp = "+" Or temp = "-" Or indice1 > Len(str)) Then
                            If termFun = "" Then
                                termFun = variabile
                                derivataArg = 1
                            Else
                                If prodPartiz = "" Then
                                    prodPartiz = variabile
                                    partSign = 1
                                Else
                                    If Not partSign = "" Then
                                        partSign = ProdSimb(SottrSimb("Ln(" & prodPartiz & ")", ProdSimb(variabile, DivSimb(partSign, prodPartiz))), prodPartiz & "^" & variabile)
                                    Else
                                        partSign = prodPartiz & "^" & variabile & "*Ln(" & prodPartiz & ")"
                                    End If
                                    prodPartiz = prodPartiz & "^" & variabile
                                End If
                            End If
                        End If
                        ' A third factor in a chain: the first two are merged into one product
                        ' with its derivative, and the variable becomes the new second factor.
                        If (sign = "*" Or sign = "/") And (temp = "*" Or temp = "/") Then
                            If termFun = "" Then
                                termFun = variabile
                                derivataArg = 1
                            Else
                                If prodPartiz = "" Then
                                    prodPartiz = variabile
                                    partSign = 1
                                Else
                                    If derivataArg = "" And partSign = "" Then
                                        termFun = termFun * prodPartiz
                                    Else
                                        If derivataArg = "" Then
                                            derivataArg = ProdSimb(termFun, partSign)
                                        End If

                                        If partSign = "" Then
                                            derivataArg = ProdSimb(prodPartiz, derivataArg)
                                        End If
                                        If Not partSign = "" And Not derivataArg = "" Then
                                            derivataArg = SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg))
                                        End If
                                    End If
                                    prodPartiz = variabile
                                    partSign = 1
                                End If
                            End If
                        End If
                        ' Before a power the variable is only a base; the power case then builds
                        ' the derivative.
                        If (sign = "*" Or sign = "/") And temp = "^" Then
                            If termFun = "" Then
                                termFun = variabile
                                derivataArg = 1
                            Else
                                prodPartiz = variabile
                                partSign = 1
                            End If
                        End If
                        ' At the start or after + or -, the variable begins a term with derivative
                        ' 1. After "-" it is rewritten as the product (-1)·x, so "-x" ends with
                        ' termFun "-1", prodPartiz "x" and partSign "1", and yields "-1".
                        If (sign = "+" Or sign = "-" Or sign = "") Then
                            termFun = variabile
                            derivataArg = 1
                            If sign = "-" Then
                                prodPartiz = variabile
                                partSign = 1
                                termFun = -1
                                derivataArg = ""
                                sign = "*"
                            End If
                        End If

                        ' End of str: a lone term adds its derivative, and a product or quotient
                        ' applies the rules, shortening the cases where a derivative is "1". Trace
                        ' "x*x": both factors are "x" with derivative "1", so the result is "2*x";
                        ' for "3*x" the result is "3" times "1", computed as a number.
                        If indice1 > Len(str) Then
                            If sign = "" Or sign = "+" Or sign = "-" Then
                                sumAll = SommaSimb(sumAll, derivataArg)
                            End If
                            If sign = "*" Then
                                If derivataArg = "" And Not partSign = "" Then

                                    If partSign = "1" Then
                                        sumAll = SommaSimb(sumAll, termFun * partSign)
                                    Else
                                        sumAll = SommaSimb(sumAll, ProdSimb(termFun, partSign))
                                    End If

                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, ProdSimb(prodPartiz, derivataArg))
                                End If
                                If Not partSign = "" And Not derivataArg = "" Then
                                    If partSign = "1" And derivataArg = "1" Then
                                        sumAll = SommaSimb(sumAll, "2*" & termFun)
                                    Else
                                        If partSign = "1" Then
                                            sumAll = SommaSimb(sumAll, SommaSimb(termFun, ProdSimb(prodPartiz, derivataArg)))
                                        Else
                                            If derivataArg = "1" Then
                                                sumAll = SommaSimb(sumAll, SommaSimb(ProdSimb(termFun, partSign), prodPartiz))
                                            Else
                                                sumAll = SommaSimb(sumAll, SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg)))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If sign = "/" Then
                                If derivataArg = "" And Not partSign = "" Then
                                    sumAll = SottrSimb(sumAll, DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2"))
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, DivSimb(derivataArg, prodPartiz))
                                End If
                                If Not partSign = "" And Not derivataArg = "" Then
                                    sumAll = SommaSimb(sumAll, SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2")))
                                End If
                            End If
                        End If

                    Case "("c
                        ' Collects the text inside the matching parentheses into funzStr, dropping
                        ' spaces; on exit indice1 is on the ")".
                        parentesi = 1 'trova tutti gli argomenti della funzione e se ne fa una stringa separata e ben delimitata
                        Do Until indice1 = Len(str) Or parentesi = 0
                            indice1 = indice1 + 1
                            temp = Right(Left(str, indice1), 1)
                            If temp = "(" Then parentesi = parentesi + 1
                            If temp = ")" Then parentesi = parentesi - 1
                            If Not parentesi = 0 Then
                                If Not temp = " " Then
                                    funzStr = funzStr & temp
                                End If
                            End If
                        Loop

                        If termFun = "" Then
                            termFun = funzStr
                            ' The group derivative is wrapped in parentheses, so "()" means it has
                            ' none; such a constant group is replaced by its numeric value,
                            ' evaluated by CalcolaOrdinata at 1 since the variable does not occur.
                            derivataArg = "(" & CalcolaDerivataSimbolica(termFun, indice, variabile) & ")"
                            If derivataArg = "()" Then
                                derivataArg = ""
                                termFun = CalcolaOrdinata(funzStr, 1, 1)
                            Else
                                termFun = "(" & termFun & ")"
                            End If
                            ' A "-" before the group is folded into it, as for a number, unless a
                            ' power follows.
                            If sign = "-" And Not Right(Left(str, indice1 + 1), 1) = "^" Then
                                termFun = ProdSimb("-1", termFun)
                                derivataArg = ProdSimb("-1", derivataArg)
                            End If
                        Else
                            ' If a first factor already exists, the group becomes the second
                            ' factor, with the same constant handling.
                            prodPartiz = funzStr
                            partSign = "(" & CalcolaDerivataSimbolica(prodPartiz, indice, variabile) & ")"
                            If partSign = "()" Then
                                partSign = ""
                                prodPartiz = CalcolaOrdinata(funzStr, 1, 1)
                            Else
                                prodPartiz = "(" & prodPartiz & ")"
                            End If
                        End If
                        funzStr = ""
                        derivataInt = ""
                        indice1 = indice1 + 1
                        ' At the end of str the product or quotient is finished as in the other
                        ' cases, with shortcuts when a derivative is "1", and the result is added
                        ' to sumAll.
                        If indice1 > Len(str) Then
                            If sign = "*" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not derivataArg = "1" And Not partSign = "1" Then
                                        derivataArg = SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg))
                                    Else
                                        If derivataArg = "1" And partSign = "1" Then
                                            derivataArg = "2*" & termFun
                                        Else
                                            If derivataArg = "1" Then
                                                derivataArg = SommaSimb(ProdSimb(termFun, partSign), prodPartiz)
                                            Else
                                                derivataArg = SommaSimb(termFun, ProdSimb(prodPartiz, derivataArg))
                                            End If
                                        End If
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    derivataArg = ProdSimb(prodPartiz, derivataArg)
                                End If
                                If Not partSign = "" And derivataArg = "" Then
                                    derivataArg = ProdSimb(termFun, partSign)
                                End If
                            End If
                            If sign = "/" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not partSign = "1" Then
                                        derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(ProdSimb(termFun, partSign), prodPartiz & "^2"))
                                    Else
                                        derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(termFun, prodPartiz & "^2"))
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    derivataArg = DivSimb(derivataArg, prodPartiz)
                                End If
                                If derivataArg = "" And Not partSign = "" Then
                                    derivataArg = DivSimb(ProdSimb(ProdSimb("-1", termFun), partSign), "(" & prodPartiz & ")^2")
                                End If
                            End If
                            sumAll = SommaSimb(sumAll, derivataArg)
                        End If
                    Case "+"c, "-"c
                        segnoPrec = sign
                        sign = Carattere
                        ' A + or - closes the current term. A single factor adds its derivative; a
                        ' product or quotient, whose operator is now in segnoPrec, is combined
                        ' first. All term state is then cleared for the next term.
                        If prodPartiz = "" And Not derivataArg = "" Then
                            sumAll = SommaSimb(sumAll, derivataArg)
                            termFun = ""
                            derivataArg = ""
                        End If
                        If Not prodPartiz = "" Then
                            If segnoPrec = "*" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not derivataArg = "1" And Not partSign = "1" Then
                                        derivataArg = SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg))
                                    Else
                                        If derivataArg = "1" And partSign = "1" Then
                                            derivataArg = "2*" & termFun
                                        Else
                                            If derivataArg = "1" Then
                                                derivataArg = SommaSimb(ProdSimb(termFun, partSign), prodPartiz)
                                            Else
                                                derivataArg = SommaSimb(termFun, ProdSimb(prodPartiz, derivataArg))
                                            End If
                                        End If
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    derivataArg = ProdSimb(prodPartiz, derivataArg)
                                End If
                                If Not partSign = "" And derivataArg = "" Then
                                    ' When both strings are numbers they multiply directly;
                                    ' otherwise the conversion throws and the symbolic product is
                                    ' used.
                                    Try
                                        derivataArg = termFun * partSign
                                    Catch ex As Exception
                                        derivataArg = ProdSimb(termFun, partSign)
                                    End Try
                                End If
                            End If
                            If segnoPrec = "/" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not partSign = "1" Then
                                        derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2"))
                                    Else
                                        derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(termFun, "(" & prodPartiz & ")^2"))
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    derivataArg = DivSimb(derivataArg, prodPartiz)
                                End If
                                If derivataArg = "" And Not partSign = "" Then
                                    derivataArg = DivSimb(ProdSimb(ProdSimb("-1", termFun), partSign), "(" & prodPartiz & ")^2")
                                End If

                            End If
                            sumAll = SommaSimb(sumAll, derivataArg)
                            termFun = ""
                            derivataArg = ""
                            prodPartiz = ""
                            partSign = ""
                        End If
                        indice1 = indice1 + 1
                    Case "*"c, "/"c
                        segnoPrec = sign

                        sign = Carattere
                        ' A second * or / after a product merges termFun and prodPartiz into one
                        ' factor with the combined derivative, so a·b·c is handled as (a·b)·c. A
                        ' factor "0" makes the whole product 0 with no derivative.
                        If segnoPrec = "*" Then
                            If Not termFun = "0" And Not prodPartiz = "0" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not derivataArg = "1" And Not partSign = "1" Then
                                        derivataArg = SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg))
                                    Else
                                        If derivataArg = "1" And partSign = "1" Then
                                            derivataArg = "(2*" & termFun & ")"
                                        Else
                                            If derivataArg = "1" Then
                                                derivataArg = SommaSimb(ProdSimb(termFun, partSign), prodPartiz)
                                            Else
                                                derivataArg = SommaSimb(termFun, ProdSimb(prodPartiz, derivataArg))
                                            End If
                                        End If
                                    End If

                                End If
                                If derivataArg = "" And Not partSign = "" Then
                                    If Not partSign = "1" Then
                                        derivataArg = ProdSimb(termFun, partSign)
                                    Else
                                        derivataArg = termFun
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    If Not derivataArg = "1" Then
                                        derivataArg = ProdSimb(prodPartiz, derivataArg)
                                    Else
                                        derivataArg = prodPartiz
                                    End If
                                End If
                                ' Both factors constant: their product is computed as a number.
                                If partSign = "" And derivataArg = "" Then
                                    termFun = termFun * prodPartiz
                                Else
                                    termFun = ProdSimb(termFun, prodPartiz)
                                End If
                                prodPartiz = ""
                                partSign = ""
                            Else
                                termFun = "0" : prodPartiz = "0"
                                derivataArg = "" : partSign = ""
                            End If
                        End If
                        If segnoPrec = "/" Then
                            ' A constant divisor "0" ends the scan with a message in place of the
                            ' derivative; a zero numerator makes the quotient 0.
                            If Not prodPartiz = "0" Then
                                If Not termFun = "0" Then
                                    If Not derivataArg = "" And Not partSign = "" Then
                                        If Not derivataArg = "1" And Not partSign = "1" Then
                                            derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2"))
                                        Else
                                            If derivataArg = "1" And partSign = "1" Then
                                                derivataArg = SottrSimb(DivSimb("1", prodPartiz), DivSimb(termFun, "(" & prodPartiz & ")^2"))
                                            Else
                                                If derivataArg = "1" Then
                                                    derivataArg = SottrSimb(DivSimb("1", prodPartiz), DivSimb(ProdSimb(termFun, partSign), "(" & prodPartiz & ")^2"))
                                                Else
                                                    derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(termFun, "(" & prodPartiz & ")^2"))
                                                End If
                                            End If
                                        End If
                                    End If
                                    If derivataArg = "" Then
                                        derivataArg = DivSimb(ProdSimb(ProdSimb("-1", termFun), partSign), "(" & prodPartiz & ")^2")
                                    End If
                                    If partSign = "" Then
                                        derivataArg = DivSimb(derivataArg, prodPartiz)
                                    End If
                                    If partSign = "" And derivataArg = "" Then
                                        termFun = termFun / prodPartiz
                                    Else
                                        termFun = DivSimb(termFun, prodPartiz)
                                    End If

                                    prodPartiz = ""
                                    partSign = ""
                                Else
                                    termFun = ""
                                    prodPartiz = ""
                                    derivataArg = ""
                                    partSign = ""
                                End If
                            Else
                                sumAll = "Nella funzione è presente una divisione per 0. La derivata non esiste"
                                indice1 = Len(str) + 1
                            End If
                        End If
                        If indice1 = Len(str) Then
                            sumAll = SommaSimb(sumAll, derivataArg)
                        End If
                        indice1 = indice1 + 1
                    Case "^"c
                        ' Collects the exponent after "^" with the same stopping rule as
                        ' CalcolaOrdinata; its derivative tells a constant exponent from a
                        ' variable one, and a constant exponent is replaced by its numeric value,
                        ' evaluated at 1 since it has no variable.
                        parentesi = 0
                        indice1 = indice1 + 1
                        temp = Right(Left(str, indice1), 1)
                        Do
                            If temp = "(" Then parentesi = parentesi + 1
                            If temp = ")" Then parentesi = parentesi - 1
                            If parentesi >= 0 Then
                                If Not temp = " " Then
                                    funzStr = funzStr & temp
                                End If
                                indice1 = indice1 + 1
                            End If
                            temp = Right(Left(str, indice1), 1)
                        Loop Until indice1 >= Len(str) + 1 Or (temp = "+" And parentesi = 0) Or (temp = "-" And parentesi = 0) Or (temp = "*" And parentesi = 0) Or (temp = "/" And parentesi = 0) Or parentesi = -1
                        If Not funzStr = "^" Then
                            derivataInt = CalcolaDerivataSimbolica(funzStr, indice, variabile)
                            If derivataInt = "" Or derivataInt = "()" Then
                                funzStr = CalcolaOrdinata(funzStr, 1, 1)
                            End If
                            ' When the base equals the previous factor, as in "x*x^2", the two
                            ' merge into one power: x·x^n becomes x^(n+1) with derivative
                            ' (n+1)·x^n, so "x*x^2" gives "3*x^2". sign goes back to the operator
                            ' before the product.
                            If prodPartiz = termFun Or termFun = "-" & prodPartiz Then
                                If derivataInt = "" Or derivataInt = "()" Then
                                    If funzStr = "0" Then
                                    Else
                                        If termFun = "-" & prodPartiz Then
                                            derivataArg = ProdSimb(-(CDbl(funzStr) + 1), ProdSimb(derivataArg, termFun & "^" & funzStr))
                                            termFun = ProdSimb("-1", termFun & "^" & (CDbl(funzStr) + 1))
                                        Else
                                            derivataArg = (CDbl(funzStr) + 1) & "*" & ProdSimb(derivataArg, termFun & "^" & funzStr)
                                            termFun = termFun & "^" & (CDbl(funzStr) + 1)
                                        End If
                                    End If
                                Else
                                    If derivataInt = "1" Or derivataInt = "(1)" Then
                                        If derivataArg = "1" Or derivataArg = "(1)" Then
                                            derivataArg = "ln(" & termFun & ")+(1+" & funzStr & ")/" & termFun
                                        Else
                                            derivataArg = SommaSimb("ln(" & termFun & ")", DivSimb(ProdSimb("(1+" & funzStr & ")", derivataArg), termFun))
                                        End If
                                    Else
                                        derivataArg = SommaSimb(ProdSimb(derivataInt, "ln(" & termFun & ")"), DivSimb(ProdSimb("(1+" & funzStr & ")", "(" & derivataArg & ")"), "(" & termFun & ")"))
                                    End If
                                    If termFun = "-" & prodPartiz Then
                                        termFun = ProdSimb("-1", termFun & "^(" & funzStr & "+1)")
                                        derivataArg = ProdSimb(termFun, "(" & derivataArg & ")")
                                    Else
                                        termFun = termFun & "^(" & funzStr & "+1)"
                                        derivataArg = termFun & "*(" & derivataArg & ")"
                                    End If
                                End If
                                sign = segnoPrec
                                prodPartiz = ""
                                partSign = ""
                            Else
                                ' Power of the first factor. A constant base gives a^v·ln(a)·v'
                                ' when the exponent varies, otherwise a number. A varying base
                                ' with a varying exponent uses u^v·(v'·ln u + v·u'/u). A constant
                                ' exponent n uses n·u'·u^(n-1), with n = 2 written as 2·u and n =
                                ' 0 turning the term into the constant 1. Trace "x^3": the
                                ' exponent "3" has no derivative, so the result is "3*x^2".
                                If prodPartiz = "" Then
                                    If termFun = "1" Or termFun = "(1)" Then
                                        derivataArg = ""
                                    Else
                                        If derivataArg = "" Then
                                            If Not derivataInt = "" And Not derivataInt = "()" Then
                                                If derivataInt = "1" Or derivataInt = "(1)" Then
                                                    derivataArg = ProdSimb("Ln(" & termFun & ")", termFun & "^" & funzStr)
                                                Else
                                                    derivataArg = ProdSimb(ProdSimb("Ln(" & termFun & ")", derivataInt), termFun & "^(" & funzStr & ")")
                                                End If
                                                termFun = termFun & "^" & funzStr
                                            Else
                                                derivataArg = ""
                                                termFun = (termFun) ^ funzStr
                                            End If
                                        Else
                                            If Not derivataInt = "" And Not derivataInt = "()" Then
                                                If (Not derivataInt = "1" And Not derivataInt = "(1)") And (Not derivataArg = "1" And Not derivataArg = "(1)") Then
                                                    derivataArg = ProdSimb(termFun & "^" & funzStr, SommaSimb(ProdSimb(derivataInt, "Ln(" & termFun & ")"), ProdSimb(funzStr, DivSimb(derivataArg, termFun))))
                                                Else
                                                    If (derivataInt = "1" Or derivataInt = "(1)") And (derivataArg = "1" Or derivataArg = "(1)") Then
                                                        derivataArg = ProdSimb(termFun & "^" & funzStr, "(Ln(" & termFun & ")+1)")
                                                    Else
                                                        If derivataInt = "1" Or derivataInt = "(1)" Then
                                                            derivataArg = ProdSimb(termFun & "^" & funzStr, SommaSimb("Ln(" & termFun & ")", ProdSimb(funzStr, DivSimb(derivataArg, termFun))))
                                                        Else
                                                            derivataArg = ProdSimb(termFun & "^" & funzStr, SommaSimb(ProdSimb(derivataInt, "Ln(" & termFun & ")"), DivSimb(funzStr, termFun)))
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                If Not funzStr = "2" And Not funzStr = "(2)" Then
                                                    If Not derivataArg = "1" And Not derivataArg = "(1)" Then
                                                        derivataArg = ProdSimb(ProdSimb(funzStr, derivataArg), termFun & "^(" & (CDbl(funzStr) - 1) & ")")
                                                    Else
                                                        If CDbl(funzStr) - 1 = 0 Then
                                                            derivataArg = 1
                                                        Else
                                                            derivataArg = funzStr & "*" & termFun & "^" & (CDbl(funzStr) - 1)
                                                        End If
                                                    End If
                                                Else
                                                    If Not derivataArg = "1" And Not derivataArg = "(1)" Then
                                                        derivataArg = ProdSimb(funzStr, ProdSimb(derivataArg, termFun))
                                                    Else
                                                        derivataArg = ProdSimb(funzStr, termFun)
                                                    End If
                                                End If
                                            End If
                                            If Not funzStr = "0" And Not funzStr = "(0)" Then
                                                If Not funzStr = "1" And Not funzStr = "(1)" Then
                                                    termFun = termFun & "^" & funzStr
                                                Else
                                                End If
                                            Else
                                                termFun = 1
                                                derivataArg = ""
                                            End If
                                        End If
                                    End If
                                Else
                                    ' The same rules for a power of the second factor, with
                                    ' partSign as its derivative; a base of 1 stays constant.
                                    If prodPartiz = "1" Or prodPartiz = "(1)" Then
                                        partSign = ""
                                    Else
                                        If partSign = "" Then
                                            If Not derivataInt = "" And Not derivataInt = "()" Then
                                                partSign = ProdSimb("Ln(" & prodPartiz & ")", ProdSimb(derivataInt, prodPartiz & "^(" & funzStr & ")"))
                                                prodPartiz = prodPartiz & "^" & funzStr
                                            Else
                                                partSign = ""
                                                prodPartiz = (prodPartiz) ^ funzStr
                                            End If
                                        Else
                                            If Not derivataInt = "" And Not derivataInt = "()" Then
                                                If (Not derivataInt = "1" And Not derivataInt = "(1)") And (Not partSign = "1" And Not partSign = "(1)") Then
                                                    partSign = ProdSimb(prodPartiz & "^" & funzStr, SommaSimb(ProdSimb(derivataInt, "Ln(" & prodPartiz & ")"), ProdSimb(funzStr, DivSimb(partSign, prodPartiz))))
                                                Else
                                                    If (derivataInt = "1" Or derivataInt = "(1)") And (partSign = "1" Or partSign = "(1)") Then
                                                        partSign = ProdSimb(prodPartiz & "^" & funzStr, "(Ln(" & prodPartiz & ")+1)")
                                                    Else
                                                        If derivataInt = "1" Or derivataInt = "(1)" Then
                                                            partSign = ProdSimb(prodPartiz & "^" & funzStr, SommaSimb("Ln(" & prodPartiz & ")", ProdSimb(funzStr, DivSimb(partSign, prodPartiz))))
                                                        Else
                                                            partSign = ProdSimb(prodPartiz & "^" & funzStr, SommaSimb(ProdSimb(derivataInt, "Ln(" & prodPartiz & ")"), DivSimb(funzStr, prodPartiz)))
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                If (Not funzStr = "2" And Not funzStr = "(2)") And (Not partSign = "1" And Not partSign = "(1)") Then
                                                    partSign = ProdSimb(funzStr, ProdSimb(partSign, prodPartiz & "^" & (CDbl(funzStr) - 1)))
                                                Else
                                                    If (funzStr = "2" Or funzStr = "(2)") And (partSign = "1" Or partSign = "(1)") Then
                                                        partSign = ProdSimb(funzStr, prodPartiz)
                                                    Else
                                                        If funzStr = "2" Or funzStr = "(2)" Then
                                                            partSign = ProdSimb(funzStr, ProdSimb(partSign, prodPartiz))
                                                        Else
                                                            partSign = ProdSimb(funzStr, prodPartiz & "^" & (CDbl(funzStr) - 1))
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            If Not funzStr = "0" And Not funzStr = "(0)" Then
                                                prodPartiz = prodPartiz & "^" & funzStr
                                            Else
                                                prodPartiz = 1
                                                partSign = ""
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' At the end of str the term is finished with the product or quotient
                            ' rule and added to sumAll.
                            If indice1 >= Len(str) + 1 Then
                                If sign = "*" Then
                                    If Not derivataArg = "" And Not partSign = "" Then
                                        If Not derivataArg = "1" And Not partSign = "1" Then
                                            derivataArg = SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg))
                                        Else
                                            If derivataArg = "1" And partSign = "1" Then
                                                derivataArg = "2*" & termFun
                                            Else
                                                If derivataArg = "1" Then
                                                    derivataArg = termFun & "*" & partSign & "+" & prodPartiz
                                                Else
                                                    derivataArg = SommaSimb(termFun, ProdSimb(prodPartiz, derivataArg))
                                                End If
                                            End If
                                        End If
                                    End If
                                    If partSign = "" And Not derivataArg = "" Then
                                        derivataArg = ProdSimb(prodPartiz, derivataArg)
                                    End If
                                    If Not partSign = "" And derivataArg = "" Then
                                        derivataArg = ProdSimb(termFun, partSign)
                                    End If
                                End If
                                If sign = "/" Then
                                    If Not derivataArg = "" And Not partSign = "" Then
                                        If Not partSign = "1" Then
                                            derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), ProdSimb(termFun, DivSimb(partSign, ProdSimb(prodPartiz, prodPartiz))))
                                        Else
                                            derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(termFun, ProdSimb(prodPartiz, prodPartiz)))
                                        End If
                                    End If
                                    If partSign = "" And Not derivataArg = "" Then
                                        derivataArg = DivSimb(derivataArg, prodPartiz)
                                    End If
                                    If derivataArg = "" And Not partSign = "" Then
                                        derivataArg = ProdSimb("-" & termFun, DivSimb(partSign, "(" & prodPartiz & ")^2"))
                                    End If
                                End If
                                sumAll = SommaSimb(sumAll, derivataArg)
                            End If
                        End If
                        funzStr = ""
                    Case "a"c, "A"c, "c"c, "C"c, "d"c, "D"c, "e"c, "E"c, "l"c, "L"c, "m"c, "M"c, "p"c, "P"c, "r"c, "R"c, "s"c, "S"c, "t"c, "T"c
                        ' prende la funzione
                        parentesi = 0
                        argFun = ""
                        temp = Right(Left(str, indice1), 1)
                        Do
                            If parentesi > 0 Then
                                funzStr = funzStr & temp
                            Else
                                argFun = argFun & temp
                            End If
                            indice1 = indice1 + 1
                            temp = Right(Left(str, indice1), 1)
                            If temp = "(" Then parentesi = parentesi + 1
                            If temp = ")" Then parentesi = parentesi - 1
                        Loop Until (temp = ")" And parentesi = 0) Or indice1 = Len(str) + 1
                        subTemp = Right(funzStr, Len(funzStr) - 1)
                        ' Chain rule: the argument is differentiated first and
                        ' ValutaDerivataFunzione writes f'(u)·u', so "sin(2*x)" gives
                        ' "(2)*cos(2*x)". The call becomes the first factor, or the second if a
                        ' first exists.
                        derivataInt = CalcolaDerivataSimbolica(subTemp, indice, variabile)
                        If termFun = "" Then
                            ' A "-" before the function is folded into the function term. A
                            ' doubled "--" from a negative derivative cancels, so "-cos(x)" gives
                            ' "sin(x)".
                            If sign = "-" Then
                                termFun = "-" & argFun & "(" & subTemp & ")"
                                derivataArg = "-" & ValutaDerivataFunzione(argFun, subTemp, derivataInt)
                                If Left(derivataArg, 2) = "--" Then derivataArg = Right(derivataArg, Len(derivataArg) - 2)
                            Else
                                termFun = argFun & "(" & subTemp & ")"
                                derivataArg = ValutaDerivataFunzione(argFun, subTemp, derivataInt)
                            End If
                        Else
                            prodPartiz = argFun & "(" & subTemp & ")"
                            partSign = ValutaDerivataFunzione(argFun, subTemp, derivataInt)
                        End If
                        funzStr = ""
                        derivataInt = ""
                        argFun = ""
                        ' Steps past the ")" that ended the read.
                        indice1 = indice1 + 1
                        If indice1 >= Len(str) + 1 Then
                            If sign = "*" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not derivataArg = "1" And Not partSign = "1" Then
                                        derivataArg = SommaSimb(ProdSimb(termFun, partSign), ProdSimb(prodPartiz, derivataArg))
                                    Else
                                        If derivataArg = "1" And partSign = "1" Then
                                            derivataArg = "2*" & termFun
                                        Else
                                            If derivataArg = "1" Then
                                                derivataArg = SommaSimb(ProdSimb(termFun, partSign), prodPartiz)
                                            Else
                                                derivataArg = SommaSimb(termFun, ProdSimb(prodPartiz, derivataArg))
                                            End If
                                        End If
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    derivataArg = ProdSimb(prodPartiz, derivataArg)
                                End If
                                If Not partSign = "" And derivataArg = "" Then
                                    derivataArg = ProdSimb(termFun, partSign)
                                End If
                            End If
                            If sign = "/" Then
                                If Not derivataArg = "" And Not partSign = "" Then
                                    If Not partSign = "1" Then
                                        derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), ProdSimb(termFun, DivSimb(partSign, prodPartiz & "^2")))
                                    Else
                                        derivataArg = SottrSimb(DivSimb(derivataArg, prodPartiz), DivSimb(termFun, prodPartiz & "^2"))
                                    End If
                                End If
                                If partSign = "" And Not derivataArg = "" Then
                                    derivataArg = DivSimb(derivataArg, prodPartiz)
                                End If
                                If derivataArg = "" And Not partSign = "" Then
                                    derivataArg = ProdSimb("-" & termFun, DivSimb(partSign, "(" & prodPartiz & ")^2"))
                                End If
                            End If
                            sumAll = SommaSimb(sumAll, derivataArg)
                        End If
                    ' Spaces are skipped; any other character ends the scan, keeping what was
                    ' derived so far.
                    Case Chr(32)
                        indice1 = indice1 + 1
                    Case Else
                        indice1 = Len(str) + 1
                End Select

            Loop Until indice1 > Len(str)
            derivataSimb = sumAll
            indice = indice1
        Else
            derivataSimb = ""
        End If
        CalcolaDerivataSimbolica = derivataSimb
    End Function

    ''' <summary>
    ''' Multiplies two expression texts. When both look numeric they are multiplied as Double;
    ''' otherwise the text is built with small simplifications: an empty operand (a zero derivative)
    ''' gives "", a factor 1 disappears, -1 flips the sign, two leading minus signs cancel, and a
    ''' repeated factor becomes a square. Other factors are parenthesised, so "2" and "x" give
    ''' "(2)*(x)".
    ''' </summary>
    Public Function ProdSimb(ByVal s1 As String, ByVal s2 As String) As String
        Dim c1, c2 As String
        Dim asc1, asc2 As Short
        Dim numerico As Boolean
        Dim prima, seconda As String
        Dim indice, lunghezzaMax As Short
        If Not s1 = "" And Not s2 = "" Then
            lunghezzaMax = Math.Max(Len(s1), Len(s2))
            ' Compares the strings position by position; past the end of the shorter one Left
            ' returns the whole string, so its last character is checked again. Character codes 42
            ' to 57 (* + , - . / and the digits) and E or e count as numeric, and the first other
            ' character ends the test.
            For indice = 1 To lunghezzaMax
                c1 = Right(Left(s1, indice), 1)
                c2 = Right(Left(s2, indice), 1)
                asc1 = Asc(c1)
                asc2 = Asc(c2)
                If ((asc1 >= 42) And (asc1 <= 57)) Or (asc1 = 69 Or asc1 = 101) Then
                    If ((asc2 >= 42) And (asc2 <= 57)) Or (asc2 = 69 Or asc2 = 101) Then
                        numerico = True
                    Else
                        numerico = False : indice = lunghezzaMax + 1
                    End If
                Else
                    numerico = False : indice = lunghezzaMax + 1
                End If
            Next
            prima = Left(s1, 1)
            seconda = Left(s2, 1)
            If Not numerico Then
                ' A factor times itself becomes a square, in parentheses when it holds an
                ' operator: "x" gives "x^2" and "x+1" gives "(x+1)^2".
                If s1 = s2 Then
                    If Not prima = "-" Then
                        If InStr(s1, "^") = 0 And InStr(s1, "+") = 0 And InStr(s1, "-") = 0 And InStr(s1, "*") = 0 And InStr(s1, "/") = 0 Then
                            ProdSimb = s1 & "^2"
                        Else
                            ProdSimb = "(" & s1 & ")^2"
                        End If
                    Else
                        If InStr(s1, "^") = 0 And InStr(s1, "+") = 0 And InStr(s1, "-") = 0 And InStr(s1, "*") = 0 And InStr(s1, "/") = 0 Then
                            ProdSimb = Right(s1, Len(s1) - 1) & "^2"
                        Else
                            ProdSimb = "(" & s1 & ")^2"
                        End If
                    End If
                Else
                    ' Two negative factors: a -1 cancels the minus of the other, otherwise both
                    ' signs are dropped, so "-2" and "-x" give "2*x".
                    If prima = "-" And seconda = "-" Then
                        If s1 = "-1" Then
                            ProdSimb = Right(s2, Len(s2) - 1)
                        Else
                            If s2 = "-1" Then
                                ProdSimb = Right(s1, Len(s1) - 1)
                            Else
                                ProdSimb = Right(s1, Len(s1) - 1) & "*" & Right(s2, Len(s2) - 1)
                            End If
                        End If
                    Else
                        If prima = "-" Then
                            If s1 = "-1" Then
                                ProdSimb = prima & s2
                            Else
                                ProdSimb = "(" & s1 & ")" & "*(" & s2 & ")"
                            End If
                        Else
                            ' With only the second factor negative the order is swapped, giving
                            ' "(s2)*(s1)".
                            If seconda = "-" Then
                                If s2 = "-1" Then
                                    ProdSimb = seconda & s1
                                Else
                                    If s1 = "+1" Or s1 = "1" Then
                                        ProdSimb = s2
                                    Else
                                        ProdSimb = "(" & s2 & ")" & "*(" & s1 & ")"
                                    End If
                                End If
                            Else
                                ' Neither factor negative: a factor 1 is dropped, otherwise both
                                ' go in parentheses.
                                If s2 = "1" Or s2 = "+1" Then
                                    ProdSimb = Left(s1, Len(s1))
                                Else
                                    If s1 = "+1" Or s1 = "1" Then
                                        ProdSimb = s2
                                    Else
                                        ProdSimb = "(" & s1 & ")" & "*(" & s2 & ")"
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' Both numeric: the product is computed and returned as text, "2" and "3" giving
                ' "6".
                ProdSimb = CType(s1, Double) * CType(s2, Double)
            End If
        Else
            ProdSimb = ""
        End If
    End Function

    ''' <summary>
    ''' Divides two expression texts: equal texts give 1, two numbers are divided, and otherwise
    ''' "s1/(s2)" is written, dropping a leading minus from both when both have one. An empty
    ''' numerator, a zero derivative, gives ""; an empty divisor gives an error text. A numeric
    ''' divisor "0" leaves the result "". The numeric test is the one in ProdSimb without E or e.
    ''' </summary>
    Public Function DivSimb(ByVal s1 As String, ByVal s2 As String) As String
        Dim c1, c2 As String
        Dim asc1, asc2 As Short
        Dim numerico As Boolean
        Dim prima, seconda As String
        Dim indice, lunghezzaMax As Short
        DivSimb = ""
        If Not s1 = "" And Not s2 = "" Then
            If s1 = s2 Then
                DivSimb = 1
            Else
                lunghezzaMax = Math.Max(Len(s1), Len(s2))
                For indice = 1 To lunghezzaMax
                    c1 = Right(Left(s1, indice), 1)
                    c2 = Right(Left(s2, indice), 1)
                    asc1 = Asc(c1)
                    asc2 = Asc(c2)
                    If (asc1 >= 42) And (asc1 <= 57) And (asc2 >= 42) And (asc2 <= 57) Then
                        numerico = True
                    Else
                        numerico = False
                        indice = lunghezzaMax + 1
                    End If
                Next
                prima = Left(s1, 1)
                seconda = Left(s2, 1)
                If Not numerico Then
                    If prima = "-" And seconda = "-" Then
                        DivSimb = Right(s1, Len(s1) - 1) & "/(" & Right(s2, Len(s2) - 1) & ")"
                    Else
                        DivSimb = s1 & "/(" & s2 & ")"
                    End If
                Else
                    If Not s2 = "0" Then
                        DivSimb = CType(s1, Double) / CType(s2, Double)
                    End If
                End If
            End If
        Else
            If Not s2 = "" Then
                DivSimb = ""
            Else
                DivSimb = "ERRORE: Divisione simbolica per 0"
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds two expression texts, "" counting as 0 so the other is returned. A leading "+" is
    ''' dropped, two numbers are summed, equal texts give "2*s", and otherwise "(s1+s2)" is written
    ''' with the minus of a negative s2 serving as the operator: "x" and "-1" give "(x-1)".
    ''' </summary>
    Public Function SommaSimb(ByVal s1 As String, ByVal s2 As String) As String
        Dim c1, c2 As String
        Dim asc1, asc2 As Short
        Dim numerico As Boolean
        Dim prima, seconda As String
        Dim indice, lunghezzaMax As Short
        If Not s1 = "" And Not s2 = "" Then
            lunghezzaMax = Math.Max(Len(s1), Len(s2))
            For indice = 1 To lunghezzaMax
                c1 = Right(Left(s1, indice), 1)
                c2 = Right(Left(s2, indice), 1)
                asc1 = Asc(c1)
                asc2 = Asc(c2)
                ' Only character codes 42 to 57 count as numeric here, so a number in exponent
                ' form such as "1E-05" is joined as text.
                If (asc1 >= 42) And (asc1 <= 57) And (asc2 >= 42) And (asc2 <= 57) Then
                    numerico = True
                Else
                    numerico = False
                    indice = lunghezzaMax + 1
                End If
            Next
            prima = Left(s1, 1)
            seconda = Left(s2, 1)
            If prima = "+" Then
                s1 = Right(s1, Len(s1) - 1)
            End If
            If seconda = "+" Then
                s2 = Right(s2, Len(s2) - 1)
            End If
            If Not prima = "-" And Not prima = "+" Then
                prima = "+"
            End If
            If Not seconda = "-" And Not seconda = "+" Then
                seconda = "+"
            End If
            If Not numerico Then
                If s1 = s2 Then
                    ' For a negative s the doubled form keeps the sign outside: "-x" added to
                    ' itself gives "-2*x".
                    If prima = "-" Then
                        SommaSimb = prima & "2*" & (Right(s1, Len(s1) - 1))
                    Else
                        SommaSimb = "2*" & s1
                    End If
                Else
                    If seconda = "-" Then
                        SommaSimb = "(" & s1 & s2 & ")"
                    Else
                        SommaSimb = "(" & s1 & seconda & s2 & ")"
                    End If
                End If
            Else
                ' Both numeric: the Double sum comes back as text, "2" and "3" giving "5".
                SommaSimb = CType(s1, Double) + CType(s2, Double)
            End If
        Else
            If Not s1 = "" Then
                SommaSimb = s1
            Else
                SommaSimb = s2
            End If
        End If
    End Function

    ''' <summary>
    ''' Subtracts s2 from s1 as text. "" counts as 0, so an empty s2 returns s1 and an empty s1
    ''' returns "-" followed by s2. Two numbers are subtracted; otherwise "(s1-s2)" is written,
    ''' turning a leading minus of s2 into "+": "x" minus "-1" gives "(x+1)".
    ''' </summary>
    Public Function SottrSimb(ByVal s1 As String, ByVal s2 As String) As String
        Dim c1, c2 As String
        Dim asc1, asc2 As Short
        Dim numerico As Boolean
        Dim prima, seconda As String
        Dim indice, lunghezzaMax As Short
        If Not s1 = "" And Not s2 = "" Then
            lunghezzaMax = Math.Max(Len(s1), Len(s2))
            For indice = 1 To lunghezzaMax
                c1 = Right(Left(s1, indice), 1)
                c2 = Right(Left(s2, indice), 1)
                asc1 = Asc(c1)
                asc2 = Asc(c2)
                If (asc1 >= 42) And (asc1 <= 57) And (asc2 >= 42) And (asc2 <= 57) Then
                    numerico = True
                Else
                    numerico = False
                    indice = lunghezzaMax + 1
                End If
            Next
            prima = Left(s1, 1)
            seconda = Left(s2, 1)
            If Not numerico Then
                If seconda = "-" Then
                    SottrSimb = "(" & s1 & "+" & Right(s2, Len(s2) - 1) & ")"
                Else
                    SottrSimb = "(" & s1 & "-" & s2 & ")"
                End If
            Else
                SottrSimb = CType(s1, Double) - CType(s2, Double)
            End If
        Else
            If Not s1 = "" Then
                SottrSimb = s1
            Else
                SottrSimb = "-" & s2
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the derivative of a named function at argomento, multiplied by the argument
    ''' derivative (chain rule), which is left out when it is "1". Names compare without case; a
    ''' name outside the table returns "", which callers read as a zero derivative. Example: "tan",
    ''' "2*x", "2" gives "(2)/(cos(2*x))^2".
    ''' </summary>
    Public Function ValutaDerivataFunzione(ByVal funzione As String, ByVal argomento As String, ByVal derivataArgomento As String) As String
        ValutaDerivataFunzione = ""
        Select Case funzione
            Case "sin", "Sin", "sen", "Sen", "SEN", "SIN"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "cos(" & argomento & ")"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")*cos(" & argomento & ")"
                End If
            Case "cos", "Cos", "COS"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "-sin(" & argomento & ")"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")*(-sin(" & argomento & "))"
                End If
            Case "tan", "Tan", "TAN"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/(cos(" & argomento & "))^2"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/(cos(" & argomento & "))^2"
                End If
            Case "sinh", "Senh", "SINH"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "cosh(" & argomento & ")"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")*cosh(" & argomento & ")"
                End If
            Case "cosh", "Cosh", "COSH"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "sinh(" & argomento & ")"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")*sinh(" & argomento & ")"
                End If
            Case "tanh", "Tanh", "TANH"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/(cosh(" & argomento & "))^2"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/(cosh(" & argomento & "))^2"
                End If
            Case "Ln", "LN", "ln"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/(" & argomento & ")"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/(" & argomento & ")"
                End If
            ' Log is base 10 in ValutaFunzione, hence the ln(10) factor in the denominator.
            Case "log", "Log", "LOG"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/(ln(10)*(" & argomento & "))"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/(ln(10)*(" & argomento & "))"
                End If
            Case "EXP", "Exp", "exp"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "Exp(" & argomento & ")"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")*Exp(" & argomento & ")"
                End If
            Case "sqrt", "SQRT", "Sqrt"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/(2*Sqrt(" & argomento & "))"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/(2*Sqrt(" & argomento & "))"
                End If
            Case "asin", "Asen", "ASIN"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/Sqrt(1-(" & argomento & ")^2)"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/Sqrt(1-(" & argomento & ")^2)"
                End If
            Case "acos", "Acos", "ACOS"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "-1/Sqrt(1-(" & argomento & ")^2)"
                Else
                    ValutaDerivataFunzione = "-(" & derivataArgomento & ")/Sqrt(1-(" & argomento & ")^2)"
                End If
            Case "atan", "Atan", "ATAN"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "1/(1+(" & argomento & ")^2)"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")/(1+(" & argomento & ")^2)"
                End If
            ' Quotient rule on sin(u)/u: cos(u)/u - sin(u)/u², times u' when that is not "1".
            Case "sinc", "SINC", "Sinc"
                If derivataArgomento = "1" Then
                    ValutaDerivataFunzione = "(cos(" & argomento & ")/(" & argomento & ")-sin(" & argomento & ")/(" & argomento & ")^2)"
                Else
                    ValutaDerivataFunzione = "(" & derivataArgomento & ")*(cos(" & argomento & ")/(" & argomento & ")-sin(" & argomento & ")/(" & argomento & ")^2)"
                End If
            Case Else

        End Select

    End Function

    ''' <summary>
    ''' Greatest common divisor by Euclid's algorithm on the absolute values: the larger is divided
    ''' by the smaller and the pair moves on to (smaller, remainder) until the remainder is 0. If
    ''' either argument is 0 the result is 1. Trace 12 and 18: remainders 6 and then 0, result 6.
    ''' </summary>
    Public Function MCD(ByVal a As Integer, ByVal b As Integer) As Integer
        Dim grMi, piPi, div, resto As Integer
        ' Math.Abs throws an OverflowException for Integer.MinValue.
        a = Math.Abs(a) : b = Math.Abs(b)
        grMi = Math.Max(a, b)
        piPi = Math.Min(a, b)
        MCD = 1
        If Not (a = 0) And Not (b = 0) Then
            Do
                ' grMi - div * piPi is the remainder of the integer division; MCD takes the
                ' divisor of each step, so it holds the last nonzero remainder when the loop ends.
                div = grMi \ piPi
                resto = grMi - div * piPi
                grMi = piPi
                MCD = piPi
                piPi = resto
            Loop Until resto = 0
        End If
    End Function

    ''' <summary>
    ''' Replaces every occurrence of OldVar in s with NewVar, left to right. After each replacement
    ''' the search resumes after the inserted text, so a NewVar that contains OldVar is not replaced
    ''' again. The InStr search ignores case: "sin(x)+X" with "x" and "t" gives "sin(t)+t".
    ''' </summary>
    Public Function Sostituisci(ByVal s As String, ByVal OldVar As String, ByVal NewVar As String) As String
        Dim posiz1, lung1 As Integer
        Dim strbuilder As String
        Sostituisci = s
        posiz1 = 1
        lung1 = Len(s)
        strbuilder = s
        Do
            posiz1 = InStr(posiz1, strbuilder, OldVar)
            If Not posiz1 = 0 Then
                ' lung1 - posiz1 - Len(OldVar) + 1 is the length of the tail after the match: in
                ' "sin(x)" with the match at 5, 6 - 5 - 1 + 1 = 1 keeps the ")".
                strbuilder = Left(strbuilder, posiz1 - 1) & NewVar & Right(strbuilder, lung1 - posiz1 - Len(OldVar) + 1)
                lung1 = Len(strbuilder)
                posiz1 = posiz1 + Len(NewVar)
            End If
        Loop While Not posiz1 = 0
        Sostituisci = strbuilder
    End Function

End Module

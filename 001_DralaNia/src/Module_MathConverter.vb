''' <summary>
''' Converts formulas between VB.NET expression syntax and a compact math notation with
''' single-letter variables, using a module-level identifier table that maps each long variable name
''' to a letter. MathConverter_Init fills the operator and keyword arrays, and it must run before
''' any routine that reads them. ParseIdentifiers rebuilds the table from a VB.NET expression.
''' TranslateToMathNotation then swaps long names for letters and renames functions and constants.
''' TranslateToDotNetNotation goes the other way over multi-line solver output: it keeps assignment
''' lines, restores long names and function names, inserts explicit multiplication and drops
''' duplicates.
''' </summary>
Module Module_MathConverter

#Region "Init"
    Private VbNetOperatorsArray() As String
    Private VbNetKeywordsArray() As String
    Private MathKeywordsArray() As String
    ''' <summary>
    ''' Dash variants separated by spaces, so that splitting on a space gives one entry per dash.
    ''' </summary>
    Private SubtractionChars As String = "- ‐ − – —"
    Private SubtractionCharsUnspaced As String = RemoveAllSpacesAndTab(SubtractionChars)
    ''' <summary>
    ''' Used with String.Contains in DecodeTypes, so a token counts as an operator when it is a
    ''' substring of this joined run.
    ''' </summary>
    Private MathOperators As String = SubtractionCharsUnspaced & "*/+=≈^±!"

    Friend Sub MathConverter_Init()
        Dim MathKeywords As String
        Dim VbNetKeywords As String
        Dim VbNetOperators As String

        ' VbNet operators
        ' Include subtraction characters, to allow subtraction from simplify and wolfram
        VbNetOperators = SubtractionChars & " ( ) * / + = ^"
        ' Each dash variant becomes its own operator entry here, so SpacesAroundOperators pads
        ' every kind of minus sign.
        VbNetOperatorsArray = VbNetOperators.Split(" ")

        ' VbNet keywords
        VbNetKeywords = " Math.E Math.PI"
        VbNetKeywords &= " Abs Acos Asin Atan Cos Exp Log Log10"
        VbNetKeywords &= " Pow Sin Sqrt Tan"
        VbNetKeywordsArray = VbNetKeywords.Split(" ")
        ' Sorted longest first so that longer keywords are matched before shorter ones that share
        ' a prefix, such as Log10 before Log.
        GnomeSort_ForLength(VbNetKeywordsArray)

        ' Math keywords
        MathKeywords = SubtractionChars & " ( ) * / + = ≈ ^ "
        MathKeywordsArray = MathKeywords.Split(" ")
        GnomeSort_ForLength(MathKeywordsArray)
    End Sub

#End Region

#Region "Identifiers"
    Public Structure Identifier
        Dim LongName As String
        Dim Letter As String
    End Structure

    Private Identifiers(-1) As Identifier

    Private Function GetVarLettersFromIdentifiers() As String
        Dim result As String = ""
        For Each item As Identifier In Identifiers
            result &= " " & item.Letter
        Next
        Return result.Trim
    End Function


    Friend Sub AddIdentifiersToListView(ByRef lv As ListView)
        lv.Items.Clear()
        For i = 0 To Identifiers.Length - 1
            lv.Items.Add("     " & Identifiers(i).Letter)
            lv.Items(i).SubItems.Add(Identifiers(i).LongName)
        Next

    End Sub

    Friend Sub SetLetterToIdentifierArray(i As Integer, s As String)
        Identifiers(i).Letter = s
    End Sub


    Friend Function GetIdentifiersAsString() As String
        GetIdentifiersAsString = ""
        For i = 0 To Identifiers.Length - 1
            GetIdentifiersAsString = GetIdentifiersAsString _
             & "Identifier= " & Identifiers(i).Letter & " " & Identifiers(i).LongName & vbCrLf
        Next
    End Function

    Friend Sub AddIdentifierFromString(s As String)
        s = s.Trim
        Dim parts() As String = s.Split(" ")
        ' The line is expected to be "letter longname" separated by one space; the table grows by
        ' one entry with each call.
        ReDim Preserve Identifiers(Identifiers.Length)
        Identifiers(Identifiers.Length - 1).Letter = parts(0)
        Identifiers(Identifiers.Length - 1).LongName = parts(1)
    End Sub

    Private Function IdentifierSingleLetterExists(s As String) As Boolean
        For Each item In Identifiers
            If item.Letter IsNot Nothing Then
                ' The comparison ignores case, so "t" and "T" count as the same letter when new
                ' letters are assigned.
                If s.ToLower = item.Letter.ToLower Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Private Function IdentifiersLongNameExists(s As String) As Boolean
        For Each item In Identifiers
            If s = item.LongName Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function GetIdentifierSingleLetterIndex(str As String) As Integer
        For i = 0 To Identifiers.Length - 1
            ' Returns the first match ignoring case, or -1 when no identifier has that letter.
            If str.ToLower = Identifiers(i).Letter.ToLower Then
                Return i
            End If
        Next
        Return -1
    End Function
    Friend Function GetIdentifierLongNameIndex(str As String) As Integer
        For i = 0 To Identifiers.Length - 1
            If str.ToLower = Identifiers(i).LongName.ToLower Then
                Return i
            End If
        Next
        Return -1
    End Function

    Friend Function GetIdentifierSingleLetter_LowerCaseOrUpperCase(str As String) As String
        For i = 0 To Identifiers.Length - 1
            ' Gives back the letter with its stored casing, for example "T" for input "t", or ""
            ' when there is none.
            If str.ToLower = Identifiers(i).Letter.ToLower Then
                Return Identifiers(i).Letter
            End If
        Next
        Return ""
    End Function


#Region "ParseIdentifiers"

    Friend Sub ParseIdentifiers(s As String)
        ' Reset case to no variables
        If s = "" Then
            ReDim Identifiers(-1)
            Exit Sub
        End If

        ' Add spaces to operators
        s = SpacesAroundOperators(s)
        ' Padding with spaces lets keywords at the very start or end match the space-bounded
        ' patterns in RemoveKeywords.
        s = RemoveKeywords(" " & s & " ")
        s = ReplaceMultipleSpacesAndTabAndTrim(s)

        Dim vars() = ExtractVars(s)
        GnomeSort_ForLength(vars)
        ' The table is replaced completely, so letters from an earlier parse are lost.
        AssignVarsToIdentifiers(vars)
        AssignSingleLettersToIdentifiers()
    End Sub


    Private Function SpacesAroundOperators(s As String) As String
        For Each item As String In VbNetOperatorsArray
            s = s.Replace(item, " " & item & " ")
        Next
        Return s
    End Function


    Private Function RemoveKeywords(ByVal s As String) As String
        For Each item As String In VbNetKeywordsArray
            ' The keyword is removed in its original casing, in lower case, and with a "Math."
            ' prefix, either before "(" or as a spaced token.
            s = Replace(s, " " & item & "(", " ")
            s = Replace(s, " " & item & " ", " ")

            s = Replace(s, " " & item.ToLower & "(", " ")
            s = Replace(s, " " & item.ToLower & " ", " ")

            s = Replace(s, " Math." & item & "(", " ")
            s = Replace(s, " Math." & item & " ", " ")

            s = Replace(s, " Math." & item.ToLower & "(", " ")
            s = Replace(s, " Math." & item.ToLower & " ", " ")
        Next

        For Each item As String In VbNetOperatorsArray
            ' After keywords are gone, the remaining operators turn into spaces, leaving only
            ' variable names and numbers.
            s = Replace(s, item, " ")
        Next

        RemoveKeywords = s.Trim
    End Function


    Private Function ExtractVars(str As String) As String()
        ' For example "speed time 2 speed" yields {"speed", "time"}: numbers are skipped and
        ' repeats are kept only at their first appearance.
        Dim parts() As String = str.Split(" ")
        Dim res(-1) As String

        For Each item As String In parts
            If item <> "" AndAlso Not IsNumeric(item) AndAlso Not ArrayContainsString(res, item) Then
                ReDim Preserve res(res.Length)
                res(res.Length - 1) = item
            End If
        Next

        Return res
    End Function


    ''' <summary>
    ''' Sorts in place by descending length. For {"a","abc","ab"}: "abc" swaps to the front, then
    ''' "ab" swaps before "a", giving {"abc","ab","a"}.
    ''' </summary>
    Private Sub GnomeSort_ForLength(ByRef ar() As String)
        Dim i As Integer = 1
        Do While i < ar.Length
            If ar(i).Length <= ar(i - 1).Length Then
                i += 1
            Else
                Swap(ar(i), ar(i - 1))
                ' At index 1 the position stays put after a swap, so the walk never goes below the
                ' first pair.
                If i > 1 Then
                    i -= 1
                End If
            End If
        Loop

    End Sub

    Private Sub Swap(Of T)(ByRef a As T, ByRef b As T)
        Dim temp As T = a
        a = b
        b = temp
    End Sub

    Private Sub AssignVarsToIdentifiers(vars() As String)
        ReDim Identifiers(-1)
        For Each item As String In vars
            ReDim Preserve Identifiers(Identifiers.Length)
            Identifiers(Identifiers.Length - 1).LongName = item
        Next
    End Sub


    Private Sub AssignSingleLettersToIdentifiers()
        ' The pool leaves out "e", "i" and "n"; " e " is turned into Math.E on the way back to
        ' VB.NET.
        Dim letterPool As String() = {"a", "b", "c", "d", "f", "g", "h", "j", "k", "l", "m", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", "z"}

        ' The pool index is shared by all identifiers and is not reset, so each fallback letter is
        ' used at most once.
        Dim poolIndex As Integer = 0
        ' Walks from the end, which after the length sort means the shortest names claim their
        ' first letter before longer ones.
        For i = Identifiers.Length - 1 To 0 Step -1

            Dim firstLetterLower As String = Identifiers(i).LongName.Substring(0, 1).ToLower
            Do
                ' With "speed" and "size" sorted as {"speed","size"}, "size" takes "S"; "s" is
                ' then taken, so "speed" falls back to pool letter "a", giving "A".
                If Not IdentifierSingleLetterExists(firstLetterLower) And
                 letterPool.Contains(firstLetterLower) Then Exit Do

                firstLetterLower = letterPool(poolIndex)
                poolIndex += 1

            Loop
            ' x, y and z stay lower case, while every other letter is stored in upper case.
            If firstLetterLower <> "x" And firstLetterLower <> "y" And firstLetterLower <> "z" Then
                firstLetterLower = firstLetterLower.ToUpper
            End If
            Identifiers(i).Letter = firstLetterLower
        Next

    End Sub


#End Region

#End Region

#Region "Math to MathNet"

    Friend Function TranslateToMathNotation(s As String) As String
        ' Spacing is applied before the name swap so that names are space-delimited, and again
        ' afterwards because the cleanup inserts new tokens such as "e ^ ".
        s = MathNotation_SetRegularSpacing_ForKeywords(s)
        s = ReplaceLongVarsWithLetters(s)
        s = EnsureCleanMathNotation(s)
        s = MathNotation_SetRegularSpacing_ForKeywords(s)
        Return s
    End Function


    Friend Function ReplaceLongVarsWithLetters(s As String) As String
        ' The padding is left on the result, and the second spacing pass in
        ' TranslateToMathNotation trims it.
        s = " " & s & " "
        For Each item In Identifiers
            s = s.Replace(" " & item.LongName & " ", " " & item.Letter & " ")
        Next
        Return s
    End Function


    Friend Function EnsureCleanMathNotation(s As String) As String
        ' Exp is rewritten before any Math. prefix is stripped, so "Math.Exp" ends up as "Math.e ^
        ' ", which the next lines reduce to "e ^ ".
        s = s.Replace("Exp", "e ^ ")
        s = s.Replace("Math.E", "e")
        s = s.Replace("Math.PI", "π")
        s = s.Replace("Math.", "")
        ' Log10 goes through a placeholder first, so the Log-to-ln step cannot hit it. "Log10 ( x
        ' )" ends as "log ( x )", while "Log ( x )", the natural log in .NET, ends as "ln ( x )".
        s = s.Replace("Log10", "lbase10")
        s = s.Replace("log10", "lbase10")
        s = s.Replace("Log", "ln")
        s = s.Replace("log", "ln")
        s = s.Replace("lbase10", "log")
        Return s
    End Function


#End Region

#Region "Math from MathNet"


    Friend Function TranslateToDotNetNotation(str As String) As String
        str = RemoveTheAndConditions(str)
        Dim lines() As String = SplitTextToLines(str)
        str = ""
        For Each item As String In lines

            Dim s As String = item

            ' Mid is 1-based, so only lines whose left side is a single character followed by " =
            ' " or "≈" are kept, for example "T = 2 * S".
            If Mid(s, 2, 3) = " = " Or Mid(s, 2, 1) = "≈" Then

                If s.Contains("Wolfram") Then Continue For
                If s.StartsWith("No response") Then Continue For
                If s.StartsWith("Timed out pods") Then Continue For
                If s = "" Then Continue For

                s = MathNotation_SetRegularSpacing_ForKeywords(s)
                s = ReplaceLettersWithLongVars(s)
                ' The padding lets function names at the very start or end match the space-bounded
                ' patterns, and the trim removes it again.
                s = EnsureCleanVbNetNotation(" " & s & " ").Trim
                s = AddMultiplySymbols(s)

                str &= s & vbCrLf
            End If
        Next

        ' Lines are joined with CRLF, so the whole text is cleaned at once before duplicates are
        ' removed.
        str = Remove_2xPIxN(str)
        str = RemoveDuplicatedLines(str)
        TranslateToDotNetNotation = RemoveTheFinalCrLf(str)
    End Function

    Friend Function MathNotation_SetRegularSpacing_ForKeywords(s As String) As String
        For Each item As String In MathKeywordsArray
            ' CompareMethod.Text makes the match ignore case, and the extra spaces are collapsed
            ' by the next step, so "2*speed" becomes "2 * speed".
            s = Replace(s, item, " " & item & " ", , , CompareMethod.Text)
        Next
        s = ReplaceMultipleSpacesAndTabAndTrim(s)
        Return s
    End Function

    Friend Function ReplaceLettersWithLongVars(s As String) As String
        s = " " & s & " "
        For Each item In Identifiers
            ' Only whole space-delimited tokens are replaced, so the T in "Tan" is not turned into
            ' a long name.
            s = s.Replace(" " & item.Letter & " ", " " & item.LongName & " ")
        Next
        Return s.Trim
    End Function

    Friend Function EnsureCleanVbNetNotation(s As String) As String

        ' Inverse functions, through Mathnet
        ' Mathnet 2014 has the following bug / feature
        '          Arcsec  -> Asec
        '          Arctan2 -> Atan2
        '               Arccot is not translated at all
        s = s.Replace(" arcsin ", " Asin ")
        s = s.Replace(" arccos ", " Acos ")
        s = s.Replace(" arctan ", " Atan ")

        '' Direct functions
        s = s.Replace(" csc ( ", " 1 / Sin ( ")
        s = s.Replace(" sec ( ", " 1 / Cos ( ")
        s = s.Replace(" cot ( ", " 1 / Tan ( ")
        ' This appears before the plain cot, sin, cos and tan rules, but the patterns differ, so
        ' "cot ^ ( - 1 ) (" becomes an arccotangent expressed as Math.PI / 2 minus Atan.
        s = s.Replace(" cot ^ ( - 1 ) ( ", " Math.PI / 2 - Atan ( ")

        s = s.Replace(" sin ( ", " Sin ( ")
        s = s.Replace(" cos ( ", " Cos ( ")
        s = s.Replace(" tan ( ", " Tan ( ")

        '' Inverse functions without Mathnet
        s = s.Replace(" sin ^ ( - 1 ) ( ", " Asin ( ")
        s = s.Replace(" cos ^ ( - 1 ) ( ", " Acos ( ")
        s = s.Replace(" tan ^ ( - 1 ) ( ", " Atan ( ")

        s = s.Replace(" sqrt ( ", " Sqrt ( ")

        ' Written as a scaled natural log, because log2 would otherwise not match any later rule.
        s = s.Replace(" log2 ( ", " 1 / Log(2) * Log ( ")
        s = s.Replace(" log ( ", " Log10 ( ")
        s = s.Replace(" ln ( ", " Log ( ")

        s = s.Replace(" exp ( ", " Math.E ^ ( ")
        ' A lone "e" token is the constant, which is why "e" is kept out of the single-letter
        ' pool.
        s = s.Replace(" e ", " Math.E ")
        s = s.Replace(" π ", " Math.PI ")
        s = s.Replace(" ≈ ", " = ")
        Return s
    End Function


    Friend Function AddMultiplySymbols(s As String) As String
        Dim st() As String = s.Split(" ")
        Dim types() As String = DecodeTypes(st)
        Dim type1 As String
        Dim type2 As String
        s = ""
        ' A "*" is inserted between two adjacent tokens unless either is an operator, the left one
        ' is a keyword or "(", or the right one is ")". For example "2 speed ( time )" becomes "2
        ' * speed * ( time )".
        For i = 0 To st.Length - 1
            s &= st(i) & " "
            If i < st.Length - 1 Then
                type1 = types(i)
                type2 = types(i + 1)

                If type1 = "Operator" Then Continue For
                If type2 = "Operator" Then Continue For
                If type1 = "Keyword" Then Continue For
                If type1 = "Open" Then Continue For
                If type2 = "Close" Then Continue For

                s &= "* "
            End If
        Next
        Return s.Trim
    End Function


    Private Function DecodeTypes(sa() As String) As String()
        Dim res(sa.Length - 1) As String
        For i = 0 To sa.Length - 1
            res(i) = "Unknown term"
            ' The keyword mark can be replaced below; Math.E and Math.PI are in the keyword list
            ' but end up as "Const", so "2 Math.PI" gets a "*".
            If ArrayContainsString(VbNetKeywordsArray, sa(i)) Then res(i) = "Keyword"
            If sa(i) = "(" Then
                res(i) = "Open"
            ElseIf sa(i) = ")" Then
                res(i) = "Close"
            ElseIf sa(i) = "Math.E" Then
                res(i) = "Const"
            ElseIf sa(i) = "Math.PI" Then
                res(i) = "Const"
            ElseIf MathOperators.Contains(sa(i)) Then
                res(i) = "Operator"
            Else
                If IdentifiersLongNameExists(sa(i)) Then res(i) = "Identifier"
                ' A token that matches neither a long name nor a number keeps the "Unknown term"
                ' mark, which still gets a "*" next to non-operators.
                If IsNumeric(sa(i)) Then res(i) = "Number"
            End If
        Next
        Return res
    End Function

    Friend Function RemoveTheAndConditions(s As String) As String
        ' LF is dropped and the text is split on CR, so both CRLF and CR line endings work.
        s = s.Replace(vbLf, "")
        Dim lines() As String = s.Split(vbCr)
        s = ""
        For Each item In lines
            Dim str As String = item
            ' Everything from the first "and" onward is cut, so "x = 2 and y = 3" keeps "x = 2"; a
            ' line starting with "and" is dropped.
            Dim n As Integer = str.IndexOf("and")
            If n > 0 Then str = str.Remove(n).TrimEnd
            If n = 0 Then str = ""
            str = str.Trim
            If str <> "" Then s &= str & vbCrLf
        Next
        Return s
    End Function
    ' Used only for support of old format TFML files (from v.1.0 of this program)
    Private Function Remove_2xPIxN(str As String) As String
        ' The longer patterns come first, so " + 2 * Math.PI * n + π" is removed whole before its
        ' shorter prefix could leave "+ π" behind.
        str = str.Replace(" + 2 * Math.PI * n + π", "")
        str = str.Replace(" + 2 * Math.PI * n", "")
        str = str.Replace(" 2 * Math.PI * n + π", "")
        str = str.Replace(" 2 * Math.PI * n", "")
        Return str
    End Function

    Private Function RemoveDuplicatedLines(ByVal str As String) As String

        str = str.Replace(vbCrLf, vbLf)
        Dim lines() As String = str.Split(vbLf)

        'make duplicate lines = ""
        For j = lines.Length - 1 To 1 Step -1
            For i = 0 To j - 1
                If lines(j) = lines(i) Then
                    lines(j) = ""
                End If
            Next
        Next

        ' rebuild text with non empty lines
        str = ""
        For i = 0 To lines.Length - 1
            ' Blank lines are skipped here, whether they are duplicates or were already empty.
            If lines(i) <> "" Then
                str = str & lines(i) & vbLf
            End If
        Next

        str = str.Replace(vbLf, vbCrLf)
        Return str
    End Function

    Friend Function RemoveTheFinalCrLf(ByVal s As String) As String
        Dim i As Integer = s.LastIndexOf(vbCrLf)
        ' Cuts the text at the last CRLF and trims trailing space. A CRLF at position 0 is left
        ' alone.
        If i > 0 Then s = s.Remove(i).TrimEnd
        Return s
    End Function

#End Region


End Module

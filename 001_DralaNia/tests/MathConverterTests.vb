' The rules that TRANSLATE (top and bottom) rest on, in Module_MathConverter and Module_Utils.
Public Class MathConverterTests

    ''' <summary>
    ''' ParseIdentifiers keeps its list between calls, so the converter is reset before each test.
    ''' </summary>
    <SetUp>
    Public Sub Init()
        MathConverter_Init()
    End Sub

    ''' <summary>
    ''' Turns the Identifier= lines into "A radius, R rate", the form the assertions compare.
    ''' </summary>
    Private Function Letters(ByVal equation As String) As String
        ParseIdentifiers(equation)
        Return GetIdentifiersAsString.Replace("Identifier= ", "").Replace(vbCrLf, ", ").TrimEnd(","c, " "c)
    End Function

    <Test>
    Public Sub ParseIdentifiers_RemovesKeywordsAndNumbers_AndSortsLongestFirst()
        ' radius gets R when alone but A when rate is also present, so a letter depends on the
        ' other names.
        Assert.That(Letters("y = Math.Sqrt(radius) * Math.PI + Log10(x) - 2.5 * Exp(rate)"), [Is].EqualTo("A radius, R rate, y y, x x"))
        Assert.That(Letters("Math.Sqrt(radius) * Math.PI"), [Is].EqualTo("R radius"))
    End Sub

    <Test>
    Public Sub Letters_FallBackToThePool_WhenTakenOrReserved()
        Assert.That(Letters("speed = size"), [Is].EqualTo("A speed, S size"))
        ' energy, number and item all fall back to pool letters, since e, n and i are refused, as
        ' in Form1Tests.
        Assert.That(Letters("energy = number * item"), [Is].EqualTo("C energy, B number, A item"))
    End Sub

    <Test>
    Public Sub TranslateToMathNotation_SpacesOperators_AndUsesMathFunctions()
        ParseIdentifiers("y = Math.Exp(x) + Math.Log10(x) + Math.Log(x) * Math.PI")
        Assert.That(TranslateToMathNotation("y=Math.Exp(x)+Math.Log10(x)+Math.Log(x)*Math.PI"), [Is].EqualTo("y = e ^ ( x ) + log ( x ) + ln ( x ) * π"))
    End Sub

    <Test>
    Public Sub TranslateToDotNetNotation_UsesDotNetFunctions_AndAddsMultiplications()
        ParseIdentifiers("speed = distance / time")
        Assert.That(TranslateToDotNetNotation("S = 2 D sqrt(T) + ln(D) + log(T) + arcsin(e) + π"),
                    [Is].EqualTo("speed = 2 * distance * Sqrt ( time ) + Log ( distance ) + Log10 ( time ) + Asin ( Math.E ) + Math.PI"))
    End Sub

    <Test>
    Public Sub TranslateToDotNetNotation_DropsConditionsNotes2PiNAndDuplicates()
        ParseIdentifiers("y = x")
        ' Traced: both first lines reduce to x = π/2 once 2 π n and the and-clause go, so one is
        ' dropped as a duplicate; the lone condition and the timed-out note disappear; ≈ becomes
        ' =.
        Dim answer As String = "x = π/2 + 2 π n and n element Z" & vbCrLf & "x = π/2" & vbCrLf & "and y ≠ 0" & vbCrLf &
                               "y = x + 2 π n" & vbCrLf & "Timed out pods : 'Result'" & vbCrLf & "x≈1.5708"
        Assert.That(TranslateToDotNetNotation(answer), [Is].EqualTo("x = Math.PI / 2" & vbCrLf & "y = x" & vbCrLf & "x = 1.5708"))
    End Sub

    <Test>
    Public Sub Utils_CollapseSpaces_SplitLines_AndNormaliseLineBreaks()
        Assert.That(ReplaceMultipleSpacesAndTabAndTrim("  a" & vbTab & "  +   b "), [Is].EqualTo("a + b"))
        Assert.That(SplitTextToLines("a" & vbCrLf & "b" & vbCr & "c"), [Is].EqualTo({"a", "b", "c"}))
        ' Text is set with vbLf; GetTextWithCRLF must return vbCrLf breaks.
        Dim rtb As New RichTextBox With {.Text = "a" & vbLf & "b"}
        Assert.That(GetTextWithCRLF(rtb), [Is].EqualTo("a" & vbCrLf & "b"))
    End Sub
End Class

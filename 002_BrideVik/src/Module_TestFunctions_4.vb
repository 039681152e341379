' Maps each test value to a height with a logarithmic formula anchored at 0.01, then back through
' three inverse formulas, and prints them beside the original value. The scale, height and test
' values are private copies, so setting them here leaves identically named fields in other modules
' untouched.
Imports System.Math

Module Module_TestFunctions_4
    Private RollingGraph_Scale As Double = 1
    Private PictureHeight As Double = 300


    Dim TestValues() As Double = New Double() {0.1, 1, 10, 100, 1000, 10000, 100000, 1000000}

    Private Function ValueToY(ByVal value As Double) As Double
        Dim y As Double
        ' Value 0.01 lands at PictureHeight - 8, and each factor of e above it moves the height by
        ' 292*0.0725 ≈ 21.2 with the defaults.
        y = PictureHeight - (8 + (PictureHeight - 8) * RollingGraph_Scale * 0.0725 * (Log(value) - Log(0.01)))
        Return y
    End Function


    Private Function YtoValue_WithErrors(ByVal y As Double) As Double
        Dim val As Double
        y = PictureHeight - y - 8
        y = y / (PictureHeight - 8)
        y = y * 6 / RollingGraph_Scale
        ' Original error:
        val = (2 ^ (y)) * (5 ^ (y))
        Return val
    End Function

    Private Function YtoValue_Veltefen(ByVal y As Double) As Double
        Dim val As Double
        ' Subtracts the 8-pixel offset, divides by the slope and adds back ln 0.01 before
        ' exponentiating, so height 194.5 returns e^0 = 1.
        val = Math.E ^ ((PictureHeight - (y) - 8) / ((PictureHeight - 8) * RollingGraph_Scale * 0.0725) + Log(0.01))
        Return val
    End Function

    Private Function YtoValue_doyourmath(ByVal y As Double) As Double
        Dim val As Double
        ' 400/29 equals 1/0.0725, so this returns 100 times the Veltefen result and the caller
        ' does not rescale it.
        val = (Math.E ^ (400 * (PictureHeight - (y) - 8) / (29 * RollingGraph_Scale * (PictureHeight - 8))))
        Return val
    End Function
    Private Function YtoValue_Wolfram(ByVal y As Double) As Double
        Dim val As Double
        ' Evaluates one closed-form exponent built from PictureHeight, RollingGraph_Scale and y,
        ' with RollingGraph_Scale as a factor of the denominator as in the other inverses; the
        ' table shows whether it agrees with them.
        val = Math.E ^ ((-1.0283326388790995E+17 * PictureHeight * RollingGraph_Scale + _
                         3.07999441811174E+17 * PictureHeight + _
                         8.226661111032795E+17 * RollingGraph_Scale - _
                         3.07999441811174E+17 * y - _
                         2.463995534489392E+18) / _
                        ((2.2329959531310116E+16 * PictureHeight - _
                        1.7863967625048093E+17) * RollingGraph_Scale))
        Return val
    End Function

    Friend Sub TestFunctions4(ByVal tbox As System.Windows.Forms.RichTextBox)
        tbox.Text = "Value".PadLeft(12) + "y".PadLeft(12) + "v1".PadLeft(12) + "v2".PadLeft(12) + "v3".PadLeft(12) + vbCrLf
        tbox.Text += " ------------------------------------------------------------" + vbCrLf
        ' In each row v1, v2 and v3 are the Wolfram, Veltefen and doyourmath results for the same
        ' height, so matching columns show the inverses agree.
        For i As Integer = 0 To TestValues.Length - 1
            Dim value As Double
            Dim y As Double
            Dim yToValue1, yToValue2, yToValue3 As Double
            value = TestValues(i)
            ' Input is divided by 100 before mapping. Wolfram and Veltefen outputs are multiplied
            ' back by 100 so all three columns compare against the original value.
            y = ValueToY(value / 100)
            yToValue1 = YtoValue_Wolfram(y) * 100
            yToValue2 = YtoValue_Veltefen(y) * 100
            yToValue3 = YtoValue_doyourmath(y)
            tbox.Text += value.ToString("0.0", GCI).PadLeft(12) + _
                         y.ToString("0.0", GCI).PadLeft(12) + _
                         yToValue1.ToString("0.0", GCI).PadLeft(12) + _
                         yToValue2.ToString("0.0", GCI).PadLeft(12) + _
                         yToValue3.ToString("0.0", GCI).PadLeft(12) + _
                         vbCrLf
        Next
    End Sub


End Module

' Maps each test value to a height with a logarithmic formula and back through three inverse
' formulas, printing the results side by side. ValueToY anchors 0.01 at PictureHeight - 8; each
' YtoValue function recovers a value from that height.
Imports System.Math


Module Module_TestFunctions_3
    Private RollingGraph_Scale As Double = 1
    Private PictureHeight As Double = 300


    Dim TestValues() As Double = New Double() {0.1, 1, 10, 100, 1000, 10000, 100000, 1000000}

    Private Function ValueToY(ByVal value As Double) As Double
        Dim y As Double
        ' With the defaults, value 1 gives 300 - (8 + 292*0.0725*ln 100) ≈ 194.5; Log of zero or a
        ' negative value yields an infinite or NaN height.
        y = PictureHeight - (8 + (PictureHeight - 8) * RollingGraph_Scale * 0.0725 * (Log(value) - Log(0.01)))
        Return y
    End Function


    Private Function YtoValue_WithErrors(ByVal y As Double) As Double
        Dim val As Double
        y = PictureHeight - y - 8
        y = y / (PictureHeight - 8)
        ' Scales the height to six times its fraction of the span; since 2^y * 5^y equals 10^y,
        ' that fraction is read as decades, so height 194.5 gives about 10^2.003 ≈ 100.8.
        y = y * 6 / RollingGraph_Scale
        ' Original error:
        val = (2 ^ (y)) * (5 ^ (y))
        Return val
    End Function

    Private Function YtoValue_Veltefen(ByVal y As Double) As Double
        Dim val As Double
        ' Undoes ValueToY term by term: height 194.5 gives (300 - 194.5 - 8)/(292*0.0725) + ln
        ' 0.01 ≈ 0 and e^0 = 1.
        val = Math.E ^ ((PictureHeight - (y) - 8) / ((PictureHeight - 8) * RollingGraph_Scale * 0.0725) + Log(0.01))
        Return val
    End Function

    Private Function YtoValue_doyourmath(ByVal y As Double) As Double
        Dim val As Double
        ' 400/29 equals 1/0.0725, so this is the Veltefen formula without the Log(0.01) term and
        ' returns 100 times its result.
        val = (Math.E ^ (400 * (PictureHeight - (y) - 8) / (29 * RollingGraph_Scale * (PictureHeight - 8))))
        Return val
    End Function

    Friend Sub TestFunctions3(ByVal tbox As System.Windows.Forms.RichTextBox)
        tbox.Text = "Value".PadLeft(12) + "y".PadLeft(12) + "v1".PadLeft(12) + "v2".PadLeft(12) + "v3".PadLeft(12) + vbCrLf
        tbox.Text += " ------------------------------------------------------------" + vbCrLf
        For i As Integer = 0 To TestValues.Length - 1
            Dim value As Double
            Dim y As Double
            Dim yToValue1, yToValue2, yToValue3 As Double
            value = TestValues(i)
            ' Values are scaled by 1/100 before mapping. Veltefen output is multiplied back by
            ' 100, and doyourmath already returns that scale.
            y = ValueToY(value / 100)
            yToValue1 = YtoValue_WithErrors(y)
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

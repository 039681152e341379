' Converts between data values and pixel positions inside a bordered plot area, on a linear or
' logarithmic scale per axis, and prints a table that maps sample values to pixels and back.
' ValueToX/ValueToY and XToValue/YToValue pick the linear or log routine from the Xlog and Ylog
' flags, and every routine reads the same module-level range and border fields. TestFunctions2
' sets the flags and minimums before each table, and they keep their last values after it returns.
Imports System.Math

Module Module_TestFunctions_2
    Private Ymin As Double = 0
    Private Ymax As Double = 100
    Private Xmin As Double = 0
    Private Xmax As Double = 100
    Private Ylog As Boolean = False
    Private Xlog As Boolean = False


    ''' <summary>
    ''' The borders shrink the drawable span to 552 pixels for Y and 336 for X with these defaults.
    ''' </summary>
    Private hpix As Integer = 600
    Private wpix As Integer = 400
    Private BorderLeft As Integer = 56
    Private BorderRight As Integer = 8
    Private BorderUp As Integer = 8
    Private BorderDown As Integer = 40


    Dim TestValues() As Double = New Double() {0.1, 1, 2, 5, 10, 20, 50, 100, 1000}

    '----------------------------------------------------------------------------------------------- TO PIXEL
    Private Function ValueToY(ByVal value As Double) As Single
        If Ylog Then Return ValueToLogY(value) Else Return ValueToLinY(value)
    End Function
    Private Function ValueToX(ByVal value As Double) As Single
        If Xlog Then Return ValueToLogX(value) Else Return ValueToLinX(value)
    End Function

    '----------------------------------------------------------------------------------------------- TO VALUE
    Private Function YToValue(ByVal Y As Single) As Double
        If Ylog Then Return LogYToValue(Y) Else Return LinYToValue(Y)
    End Function
    Private Function XToValue(ByVal X As Single) As Double
        If Xlog Then Return LogXToValue(X) Else Return LinXToValue(X)
    End Function


    '----------------------------------------------------------------------------------------------- TO PIXEL - Linear
    Private Function ValueToLinY(ByVal value As Double) As Single
        Dim yPix As Single
        Dim hY As Integer = hpix - BorderUp - BorderDown
        ' Normalises to 0..1 across the range, then measures up from the bottom border because
        ' pixel Y grows downward: 50 gives 600 - 40 - 0.5*552 = 284, 0 gives 560 and 100 gives 8.
        value = (value - Ymin) / (Ymax - Ymin)
        yPix = hpix - BorderDown - value * hY
        Return yPix
    End Function

    Private Function LinYToValue(ByVal Y As Double) As Double
        ' Ricorda y+ e` in basso, y- in alto
        Dim hY As Integer = hpix - BorderUp - BorderDown
        ' Blends Ymax and Ymin by the pixel's distance from the bottom and top borders, inverting
        ' ValueToLinY: Y = 284 gives (100*276 + 0*276)/552 = 50.
        Return (Ymax * (hpix - BorderDown - Y) + Ymin * (Y - BorderUp)) / hY
    End Function
    Private Function ValueToLinX(ByVal value As Double) As Single
        Dim xPix As Single
        Dim wX As Integer = wpix - BorderLeft - BorderRight
        value = (value - Xmin) / (Xmax - Xmin)
        xPix = BorderLeft + value * wX
        Return xPix
    End Function


    Private Function LinXToValue(ByVal X As Double) As Double
        Dim wX As Integer = wpix - BorderLeft - BorderRight
        Return (Xmax * (X - BorderLeft) + Xmin * (wpix - BorderRight - X)) / wX
    End Function


    '----------------------------------------------------------------------------------------------- TO PIXEL - Log
    Private Function ValueToLogY(ByVal value As Double) As Single
        ' The clamp keeps the logarithms finite and is written to the module field, so it persists
        ' for later calls.
        If Ymin < 0.001 Then Ymin = 0.001
        ' Non-positive values have no logarithm, so -999 is returned as an off-plot position.
        If value <= 0 Then Return -999

        Dim yPix As Single
        Dim hY As Integer = hpix - BorderUp - BorderDown
        ' Uses the fraction of decades from Ymin to value, flipped to count down from the top:
        ' with Ymin 0.01 and Ymax 100, value 1 gives 0.5 and pixel 8 + 552*0.5 = 284, and 0.1
        ' gives 422.
        yPix = BorderUp + hY * (1 - Math.Log(Ymin / value) / Math.Log(Ymin / Ymax))

        Return yPix
    End Function

    ''' <summary>
    ''' / divides as floating point even between Integer operands, so t is not truncated: Y = 284
    ''' gives t = 0.5 and 100^0.5 * 0.01^0.5 = 1.
    ''' </summary>
    Private Function LogYToValue(ByVal Y As Double) As Double
        ' Ricorda y+ e` in basso, y- in alto
        Dim hY As Integer = hpix - BorderUp - BorderDown
        ' Ymax^(1-t)*Ymin^t with t = (Y-BorderUp)/hY, the inverse of ValueToLogY.
        Return Math.Pow(Ymax, BorderUp / hY - Y / hY + 1) * Math.Pow(Ymin, Y / hY - BorderUp / hY)
    End Function
    Private Function ValueToLogX(ByVal value As Double) As Single
        If Xmin < 0.001 Then Xmin = 0.001
        If value <= 0 Then Return -999

        Dim xPix As Single
        Dim wX As Integer = wpix - BorderLeft - BorderRight
        ' Same decade fraction as for Y but without the flip: value 1 maps to 56 + 336*0.5 = 224.
        xPix = BorderLeft + wX * (Math.Log(Xmin / value) / Math.Log(Xmin / Xmax))

        Return xPix
    End Function

    Private Function LogXToValue(ByVal X As Double) As Double
        Dim wX As Integer = wpix - BorderLeft - BorderRight
        ' Xmax^s * Xmin^(1-s) with s = (X - BorderLeft)/wX; X = 224 gives 10 * 0.1 = 1.
        Return (Math.Pow(Xmax, X / wX - BorderLeft / wX) * Math.Pow(Xmin, BorderLeft / wX - X / wX + 1))
    End Function


    '----------------------------------------------------------------------------------------------- Print Test Values
    Private Sub PrintTestValues(ByVal tbox As System.Windows.Forms.RichTextBox)
        tbox.Text += "Value".PadLeft(12) + "x1".PadLeft(12) + "x2".PadLeft(12) + "y1".PadLeft(12) + "y2".PadLeft(12) + vbCrLf
        tbox.Text += " ------------------------------------------------------------" + vbCrLf
        ' x2 and y2 should repeat the Value column; holding the pixels as Single limits how
        ' closely.
        For i As Integer = 0 To TestValues.Length - 1
            Dim v1 As Double
            Dim x1, y1 As Single
            Dim x2, y2 As Double
            v1 = TestValues(i) : y1 = ValueToY(v1) : x1 = ValueToX(v1)
            y2 = YToValue(y1) : x2 = XToValue(x1)
            tbox.Text += v1.ToString("0.0", GCI).PadLeft(12) + _
                         x1.ToString("0.0", GCI).PadLeft(12) + _
                         x2.ToString("0.0", GCI).PadLeft(12) + _
                         y1.ToString("0.0", GCI).PadLeft(12) + _
                         y2.ToString("0.0", GCI).PadLeft(12) + _
                         vbCrLf
        Next
    End Sub

    '----------------------------------------------------------------------------------------------- Test
    Friend Sub TestFunctions2(ByVal tbox As System.Windows.Forms.RichTextBox)
        tbox.Text = ""
        Ylog = False : Xlog = False
        PrintTestValues(tbox)
        tbox.Text += vbCrLf + vbCrLf
        ' Positive minimums of 0.01 keep the 0.001 clamp from applying; these settings remain
        ' after the call.
        Ylog = True : Xlog = True : Ymin = 0.01 : Xmin = 0.01
        PrintTestValues(tbox)
    End Sub

End Module

' Converts data values to pixel positions inside a bordered plot area and back again, on linear or
' logarithmic axes, then prints round-trip tables. All routines share the module-level ranges, log
' flags, pixel size and borders. TestFunctions1 sets the flags and minima and then calls
' PrintTestValues. That routine calls the dispatchers, which pick the linear or log conversion.
Option Explicit On

Module Module_TestFunctions_1
    ' Test the Value to Y and Y To value translations

    Private TestValues() As Double = {0.1, 1, 2, 5, 10, 20, 50, 100, 1000}
    ''' <summary>
    ''' Value range mapped onto each axis. The log conversions raise a minimum below 0.001 to 0.001,
    ''' because Log(0) is not finite.
    ''' </summary>
    Private Ymin As Double = 0
    Private Ymax As Double = 100
    Private Xmin As Double = 0
    Private Xmax As Double = 100
    Private Ylog As Boolean = False
    Private Xlog As Boolean = False
    ''' <summary>
    ''' Plot size in pixels; the borders are subtracted to get the axis length, e.g. 600-8-40 = 552
    ''' for Y.
    ''' </summary>
    Private hpix As Integer = 600
    Private wpix As Integer = 400
    Private BorderLeft As Integer = 56
    Private BorderRight As Integer = 8
    Private BorderUp As Integer = 8
    Private BorderDown As Integer = 40

    ''' <summary>
    ''' Each dispatcher chooses the conversion from the current Xlog/Ylog flag.
    ''' </summary>
    Private Function ValueToY(ByVal value As Double) As Single
        If Ylog Then Return ValueToLogY(value) Else Return ValueToLinY(value)
    End Function
    Private Function ValueToX(ByVal value As Double) As Single
        If Xlog Then Return ValueToLogX(value) Else Return ValueToLinX(value)
    End Function
    Private Function YToValue(ByVal Y As Single) As Double
        If Ylog Then Return LogYToValue(Y) Else Return LinYToValue(Y)
    End Function
    Private Function XToValue(ByVal X As Single) As Double
        If Xlog Then Return LogXToValue(X) Else Return LinXToValue(X)
    End Function

    ''' <summary>
    ''' Y grows downward, so Ymin maps to the bottom edge and Ymax to the top. For example, 50 of
    ''' 0..100 gives 560-0.5*552 = 284. A value above Ymax lands above the border; 1000 gives -4960.
    ''' </summary>
    Private Function ValueToLinY(ByVal value As Double) As Single
        Dim hY As Integer = hpix - BorderUp - BorderDown                    ' height of Y axis
        value = (value - Ymin) / (Ymax - Ymin)                              ' bring to 0-1 region
        Return hpix - BorderDown - value * hY                               ' bring to the Y scale
    End Function
    ''' <summary>
    ''' Inverse of ValueToLinY, written as a linear blend: Y=284 gives (100*276 + 0*276)/552 = 50.
    ''' </summary>
    Private Function LinYToValue(ByVal Y As Double) As Double
        Dim hY As Integer = hpix - BorderUp - BorderDown                    ' height of Y axis
        Return (Ymax * (hpix - BorderDown - Y) + Ymin * (Y - BorderUp)) / hY
    End Function

    ''' <summary>
    ''' X grows rightward from the left border: 50 of 0..100 gives 56+0.5*336 = 224.
    ''' </summary>
    Private Function ValueToLinX(ByVal value As Double) As Single
        Dim wX As Integer = wpix - BorderLeft - BorderRight                 ' width of X axis
        value = (value - Xmin) / (Xmax - Xmin)                              ' bring to 0-1 region
        Return BorderLeft + value * wX                                      ' bring to the X scale
    End Function
    Private Function LinXToValue(ByVal X As Double) As Double
        Dim wX As Integer = wpix - BorderLeft - BorderRight                 ' width of X axis
        Return (Xmax * (X - BorderLeft) + Xmin * (wpix - BorderRight - X)) / wX
    End Function

    ''' <summary>
    ''' Places value by its log fraction between Ymin and Ymax. With 0.01..100, value 1 gives
    ''' 8+552*(1-0.5) = 284. Non-positive values return -999.
    ''' </summary>
    Private Function ValueToLogY(ByVal value As Double) As Single
        Dim hY As Integer                                                   ' height of Y axis
        If Ymin < 0.001 Then Ymin = 0.001
        If value <= 0 Then Return -999
        hY = hpix - BorderUp - BorderDown
        Return BorderUp + hY * (1 - Math.Log(Ymin / value) / Math.Log(Ymin / Ymax))
    End Function
    ''' <summary>
    ''' Interpolates the logs of Ymax and Ymin linearly across the axis, then exponentiates. Y=284
    ''' blends them equally, which gives e^0 = 1.
    ''' </summary>
    Private Function LogYToValue(ByVal Y As Double) As Double
        Dim hY As Integer = hpix - BorderUp - BorderDown                    ' height of Y axis
        Return Math.E ^ (((hpix - BorderDown - Y) * Math.Log(Ymax) + (Y - BorderUp) * Math.Log(Ymin)) / hY)
    End Function

    Private Function ValueToLogX(ByVal value As Double) As Single
        Dim wX As Integer                                                   ' width of X axis
        If Xmin < 0.001 Then Xmin = 0.001
        If value <= 0 Then Return -999
        wX = wpix - BorderLeft - BorderRight
        ' With 0.01..100, value 1 gives 56+336*0.5 = 224.
        Return BorderLeft + wX * (Math.Log(Xmin / value) / Math.Log(Xmin / Xmax))
    End Function
    Private Function LogXToValue(ByVal X As Double) As Double
        Dim wX As Integer = wpix - BorderLeft - BorderRight                 ' width of X axis
        Return Math.E ^ (((X - BorderLeft) * Math.Log(Xmax) + (wpix - BorderRight - X) * Math.Log(Xmin)) / wX)
    End Function

    ''' <summary>
    ''' Each row shows the value, its pixel X, X converted back, its pixel Y and Y converted back.
    ''' This checks that each conversion and its inverse agree.
    ''' </summary>
    Private Sub PrintTestValues(ByVal tbox As RichTextBox)
        Dim value_orig As Double
        Dim yi As Single
        Dim xi As Single
        Dim y_back As Double
        Dim x_back As Double
        tbox.Text &= "Value".PadLeft(12) & "x1".PadLeft(12) & "x2".PadLeft(12) & "y1".PadLeft(12) & "y2".PadLeft(12) & vbCrLf
        tbox.Text &= " ------------------------------------------------------------" & vbCrLf
        ' now print
        For t As Integer = 0 To TestValues.Length - 1
            value_orig = TestValues(t)
            ' Pixel results are Single, so the values converted back may differ in late digits.
            yi = ValueToY(value_orig)
            xi = ValueToX(value_orig)
            y_back = YToValue(yi)
            x_back = XToValue(xi)
            tbox.Text &= value_orig.ToString("0.0", GCI).PadLeft(12) & _
                         xi.ToString("0.0", GCI).PadLeft(12) & _
                         x_back.ToString("0.0", GCI).PadLeft(12) & _
                         yi.ToString("0.0", GCI).PadLeft(12) & _
                         y_back.ToString("0.0", GCI).PadLeft(12) & _
                         vbCrLf
        Next
    End Sub

    ''' <summary>
    ''' Prints two tables. The first uses linear axes with the current minima. The second uses log
    ''' axes with minima of 0.01, which remain set afterwards.
    ''' </summary>
    Friend Sub TestFunctions1(ByVal tbox As RichTextBox)

        tbox.Text = ""
        Ylog = False
        Xlog = False
        PrintTestValues(tbox)
        tbox.Text &= vbCrLf & vbCrLf
        Ylog = True
        Xlog = True
        Ymin = 0.01
        Xmin = 0.01
        PrintTestValues(tbox)

    End Sub


End Module

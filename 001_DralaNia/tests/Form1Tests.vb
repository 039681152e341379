Imports System.ComponentModel
Imports System.IO

''' <summary>
''' All tests drive the one Form1 that FormDriver started, so texts, options and the track bar carry
''' over from test to test; tests that change options set them back.
''' </summary>
Public Class Form1Tests
    Private ReadOnly F As Form1 = FormDriver.Main

    ''' <summary>
    ''' Rebuilds the identifier list from a known equation through the top TRANSLATE button, so
    ''' earlier tests leave no identifiers behind.
    ''' </summary>
    Private Sub Translate(ByVal equation As String)
        F.RichTextBox1.Text = equation
        F.btn_TranslateBaseFormula.PerformClick()
    End Sub

    ''' <summary>
    ''' Order(1) runs this first, while the form still shows what Load read from FormDriver's INI
    ''' file: Zoom 3 and three Identifier lines.
    ''' </summary>
    <Test, Order(1)>
    Public Sub Start_ReadsTheIniFile_AppliesZoom_AndListsIdentifiers()
        Assert.That(F.Text, [Is].EqualTo("DralaNia - V1.0"))
        Assert.That(F.Opacity, [Is].EqualTo(1))
        Assert.That(AppId, [Is].EqualTo(FormDriver.AcceptedAppId))
        Assert.That(F.MyTrackBar1.Value, [Is].EqualTo(3))
        ' Zoom 3 gives 1.3 here; MyTrackBarTests expects 1.1 at value 1.
        Assert.That(F.RichTextBox4.ZoomFactor, [Is].EqualTo(1.3F).Within(0.01))
        Assert.That(F.ListView1.Columns(0).Text & " " & F.ListView1.Columns(1).Text, [Is].EqualTo("Letter Identifier"))
        Assert.That(FormDriver.ListRows, [Is].EqualTo("D distance, S speed, T time"))
    End Sub

    <Test>
    Public Sub TranslateTop_WritesMathNotation_AndListsLetters()
        Translate("speed = distance / time")
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("S = D / T"))
        Assert.That(FormDriver.ListRows, [Is].EqualTo("D distance, S speed, T time"))
        ' Math.PI becomes π and is no identifier, so the list empties.
        Translate("= Math.PI")
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("= π"))
        Assert.That(FormDriver.ListRows, [Is].Empty)
    End Sub

    <Test>
    Public Sub TranslateBottom_WritesDotNetCode_WithTheOriginalIdentifiers()
        Translate("speed = distance / time")
        ' A plain answer, the same answer with a condition, and the no-response notice: only one
        ' line may survive, with S T read as speed * time.
        F.RichTextBox3.Text = "D = S T" & vbLf & "D = S T and T ≠ 0" & vbLf & "No response from Wolfram Alpha"
        F.btn_TranslateReverseFormula.PerformClick()
        Assert.That(F.RichTextBox4.Text, [Is].EqualTo("distance = speed * time"))
    End Sub

    <Test>
    Public Sub Test_SubstitutesTheCaretLineOfBox4_IntoBox1()
        Translate("speed = distance / time")
        F.RichTextBox4.Text = "x = 1" & vbLf & "distance = speed * time"
        ' "x = 1" and its line break fill positions 0 to 5, so position 8 is in the second line,
        ' which Test must select and use.
        F.RichTextBox4.SelectionStart = 8
        F.btn_Test.PerformClick()
        Assert.That(F.RichTextBox4.SelectedText, [Is].EqualTo("distance = speed * time"))
        Assert.That(F.RichTextBox1.Text, [Is].EqualTo("speed = ( speed * time ) / time"))
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("S = ( S * T ) / T"))
        StringAssert.StartsWith("The variable ""D"" has been substituted", F.RichTextBox3.Text)
        Translate("speed = distance / time")
        ' Leading tab and spaces must not stop the substitution.
        F.RichTextBox4.Text = vbTab & "  distance = speed * time"
        F.btn_Test.PerformClick()
        Assert.That(F.RichTextBox1.Text, [Is].EqualTo("speed = ( speed * time ) / time"))
    End Sub

    <Test>
    Public Sub LetterClick_RefusesReservedAndUsedLetters_AndRewritesBox2()
        Translate("speed = distance / time")
        ' Each refused letter must end in a message box and leave row 1 at S; t differs from row
        ' 2's T only in case.
        For Each refused As String In {"e", "i", "n", "t"}
            Assert.That(FormDriver.ClickList(1, 0, refused), Does.EndWith("MessageBoxForm"), refused)
            Assert.That(F.ListView1.Items(1).Text.Trim, [Is].EqualTo("S"), refused)
        Next
        FormDriver.ClickList(1, 0, "v")
        Assert.That(FormDriver.ListRows, [Is].EqualTo("D distance, v speed, T time"))
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("v = D / T"))
    End Sub

    <Test>
    Public Sub IdentifierClick_TogglesTheLettersCase()
        Translate("speed = distance / time")
        FormDriver.ClickList(1, 1)
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("s = D / T"))
        ' The second click brings S back for later tests.
        FormDriver.ClickList(1, 1)
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("S = D / T"))
    End Sub

    <Test>
    Public Sub PressLeftOfTheList_ChangesNothing()
        Translate("speed = distance / time")
        Dim rows As String = FormDriver.ListRows
        ' x = -150 lies left of the list's client area, where no row can be hit.
        FormDriver.Mouse(F.ListView1, "OnMouseDown", -150, 20)
        Assert.That(FormDriver.ListRows, [Is].EqualTo(rows))
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo("S = D / T"))
    End Sub

    <Test>
    Public Sub MicrosoftMathematics_AsksToInstallWhenAbsent_AndExamplesShipBesideTheProgram()
        ' Expects only a message box, so the program this button opens must be absent from the
        ' test machine.
        Assert.That(FormDriver.WithDialogs(Sub() F.btn_OpenMicrosoftMath.PerformClick()), [Is].EqualTo("MessageBoxForm"))
        Assert.That(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), "examples.txt")), [Is].True)
    End Sub

    <Test>
    Public Sub ContextMenu_EnablesItemsByState()
        Dim rtb As RichTextBox = F.RichTextBox3
        Dim cms As ContextMenuStrip = rtb.ContextMenuStrip
        ' Raising OnOpening lets the menu's own handler set Enabled; listing only menu items skips
        ' separators.
        Dim enabled As Func(Of String) = Function()
                                             FormDriver.Raise(cms, "OnOpening", New CancelEventArgs)
                                             Return String.Join(" ", cms.Items.Cast(Of ToolStripItem).Where(Function(i) i.Enabled AndAlso TypeOf i Is ToolStripMenuItem).Select(Function(i) i.Text))
                                         End Function
        Clipboard.SetText("z")
        rtb.Text = "abc"
        rtb.Select(0, 0)
        Assert.That(enabled(), [Is].EqualTo("Paste Select All"))
        rtb.SelectAll()
        ' With everything selected, Select All drops out.
        Assert.That(enabled(), [Is].EqualTo("Cut Copy Paste Delete"))
        rtb.ReadOnly = True
        ' Read-only leaves Copy alone; ReadOnly is reset because the form is shared.
        Assert.That(enabled(), [Is].EqualTo("Copy"))
        rtb.ReadOnly = False
    End Sub

    <Test>
    Public Sub CtrlV_PastesPlainText_AndCtrlZ_Undoes()
        Dim rtb As RichTextBox = F.RichTextBox1
        rtb.Text = "a + b"
        Clipboard.SetText("c")
        rtb.Select(4, 1)
        ' Key calls OnKeyDown directly; Ctrl+V must replace the selected b with c.
        FormDriver.Key(rtb, Keys.Control Or Keys.V)
        Assert.That(rtb.Text, [Is].EqualTo("a + c"))
        FormDriver.Key(rtb, Keys.Control Or Keys.Z)
        Assert.That(rtb.Text, [Is].EqualTo("a + b"))
        Assert.That(rtb.SelectionLength, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub Resize_SharesTheHeightAmongTheFourBoxes()
        ' At height 560 the four boxes and three gaps take 4 × 100 + 3 × 28 = 484 pixels.
        F.ClientSize = New Size(F.ClientSize.Width, 560)
        Dim boxes() As RichTextBox = {F.RichTextBox1, F.RichTextBox2, F.RichTextBox3, F.RichTextBox4}
        For i As Integer = 0 To 3
            Assert.That(boxes(i).Height, [Is].EqualTo(100))
            If i > 0 Then Assert.That(boxes(i).Top, [Is].EqualTo(boxes(i - 1).Bottom + 28))
        Next
        Assert.That(F.btn_Test.Top, [Is].EqualTo(F.RichTextBox3.Bottom + 2))
    End Sub

    <Test>
    Public Sub SaveIni_ThenLoadIni_BringsBackTextsOptionsZoomAppIdAndIdentifiers()
        Translate("speed = distance / time")
        F.RichTextBox3.Text = "S = D / T" & vbLf & "T = D / S"
        F.chk_Approximated.Checked = True
        F.chk_WebXML.Checked = True
        F.MyTrackBar1.Value = 7
        Dim identifiers As String = GetIdentifiersAsString()
        Save_INI()
        Dim saved As String = File.ReadAllText(FormDriver.IniFile)
        ' Keys are padded with spaces, and the break between box 3's lines is saved as %M.
        Assert.That(saved, Does.Contain("TextBox3=              S = D / T%MT = D / S"))
        F.RichTextBox1.Text = ""
        F.RichTextBox3.Text = ""
        F.chk_Approximated.Checked = False
        F.chk_WebXML.Checked = False
        F.MyTrackBar1.Value = 0
        ' Identifiers and AppId are cleared too, so everything checked below must come from the
        ' file.
        ParseIdentifiers("")
        AppId = ""

        Load_INI()
        Assert.That(F.RichTextBox1.Text, [Is].EqualTo("speed = distance / time"))
        Assert.That(F.RichTextBox3.Lines, [Is].EqualTo({"S = D / T", "T = D / S"}))
        ' chk_MoreDigits follows chk_Approximated, so its Enabled state shows the option was
        ' reapplied on load.
        Assert.That(F.chk_Approximated.Checked And F.chk_MoreDigits.Enabled And F.chk_WebXML.Checked, [Is].True)
        Assert.That(F.MyTrackBar1.Value, [Is].EqualTo(7))
        Assert.That(AppId, [Is].EqualTo(FormDriver.AcceptedAppId))
        Assert.That(GetIdentifiersAsString, [Is].EqualTo(identifiers))
        F.chk_Approximated.Checked = False
        F.chk_WebXML.Checked = False
    End Sub

    <Test>
    Public Sub LoadIni_SkipsAZoomOutsideTheTrackBar_AndReadsTheRest()
        F.MyTrackBar1.Value = 2
        F.RichTextBox2.Text = ""
        Save_INI()
        ' 11 exceeds the track bar's range, where setting Value throws (see MyTrackBarTests).
        File.WriteAllText(FormDriver.IniFile, File.ReadAllText(FormDriver.IniFile).Replace("Zoom=                  2", "Zoom=                  11"))
        F.RichTextBox2.Text = "changed"
        Load_INI()
        Assert.That(F.MyTrackBar1.Value, [Is].EqualTo(2))
        ' The saved empty TextBox2 still replaces "changed", so reading goes on past the skipped
        ' zoom line.
        Assert.That(F.RichTextBox2.Text, [Is].EqualTo(""))
    End Sub
End Class

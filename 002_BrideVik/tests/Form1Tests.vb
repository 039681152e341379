Imports System.IO
Imports System.Reflection

' Through the program's own Form1, started once through My.Forms so that its Load runs.
Public Class Form1Tests
    ''' <summary>
    ''' One form is shared by every test, so each test sets up its own text or bounds.
    ''' </summary>
    Private F As Form1

    <OneTimeSetUp>
    Public Sub StartProgram()
        ' Removing the saved file makes the form open with its designer bounds rather than the
        ' bounds from an earlier run.
        File.Delete(Path.Combine(Application.StartupPath, "BrideVik_INI.txt"))
        ' This is the same default instance that Save_INI and Load_INI work on through Form1.
        F = BrideVik.My.MyProject.Forms.Form1
        F.Show()
        ' Handles pending messages so Load has filled the text box before any test reads it.
        Application.DoEvents()
    End Sub

    Private Function PressKey(ByVal k As Keys, Optional ByVal afterSelectAll As Boolean = False) As String()
        ' The key is pressed either on an empty box or with the whole table selected.
        If afterSelectAll Then F.RichTextBox1.SelectAll() Else F.RichTextBox1.Text = ""
        ' OnKeyDown is protected, so it is called through reflection to raise KeyDown without real
        ' keyboard input.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F.RichTextBox1, {New KeyEventArgs(k)})
        ' Runs of spaces are collapsed so rows can be compared without their column padding, so
        ' "50.0   224.0" becomes "50.0 224.0".
        Return F.RichTextBox1.Lines.Select(Function(l) String.Join(" ", l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))).ToArray
    End Function

    <Test>
    Public Sub Start_ShowsTheTwoTablesOfTestFunctions1()
        Assert.That(F.Text, [Is].EqualTo("BrideVik - V1.0"))
        Dim lines() As String = F.RichTextBox1.Lines.Select(Function(l) String.Join(" ", l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))).ToArray
        ' Both tables must each have exactly one header row.
        Assert.That(lines.Count(Function(l) l = "Value x1 x2 y1 y2"), [Is].EqualTo(2))
        Assert.That(lines, Has.Member("50.0 224.0 50.0 284.0 50.0"))
        Assert.That(lines, Has.Member("1.0 224.0 1.0 284.0 1.0"))
    End Sub

    <Test>
    Public Sub FunctionKeys_ShowTheTableOfEachTestModule()
        ' Log axes 0.01..100: 1000 lies 1.25 axis lengths along, 56 + 1.25 * 336 and 8 + (1 - 1.25) * 552.
        Assert.That(PressKey(Keys.F2), Has.Member("1000.0 476.0 1000.0 -130.0 1000.0"))
        ' y = 300 - (8 + 292 * 0.0725 * ln(100)) = 194.5; the faulty inverse gives 10 ^ (6 * 97.49 / 292) = 100.75.
        Assert.That(PressKey(Keys.F3), Has.Member("100.0 194.5 100.8 100.0 100.0"))
        ' F4 gives the same 194.5 coordinate as F3, but the value maps back to 100.0.
        Assert.That(PressKey(Keys.F4), Has.Member("100.0 194.5 100.0 100.0 100.0"))
        Assert.That(PressKey(Keys.F1), Has.Member("50.0 224.0 50.0 284.0 50.0"))
    End Sub

    <Test>
    Public Sub FunctionKeys_AfterSelectingTheWholeTable_ShowTheirTables()
        Assert.That(PressKey(Keys.F2, True), Has.Member("1000.0 476.0 1000.0 -130.0 1000.0"))
        Assert.That(PressKey(Keys.F1, True), Has.Member("50.0 224.0 50.0 284.0 50.0"))
    End Sub

    <Test>
    Public Sub SaveIni_ThenLoadIni_RestoresMovedBounds()
        ' The window is in Normal state here, so Save_INI stores Bounds rather than RestoreBounds.
        F.Bounds = New Rectangle(120, 90, 640, 500)
        Save_INI()
        ' The bounds are moved away so the check can only pass if Load_INI brings them back.
        F.Bounds = New Rectangle(10, 10, 700, 520)
        Load_INI()
        Assert.That(F.Bounds, [Is].EqualTo(New Rectangle(120, 90, 640, 500)))
    End Sub
End Class

Imports System.IO
Imports System.Reflection

' Starts the program's own Form1 once, through My.Forms, after writing the INI file that its
' Load reads; then drives its controls as the window does for a mouse or key event.
<SetUpFixture>
Public Class FormDriver
    Friend Shared Main As Form1
    Friend Shared ReadOnly IniFile As String = Path.Combine(Application.StartupPath, "DralaNia_INI.txt")
    Friend Shared ReadOnly AcceptedAppId As String = Environment.GetEnvironmentVariable("WOLFRAM_APPID")

    <OneTimeSetUp>
    Public Sub StartProgram()
        File.WriteAllLines(IniFile, {"APP-ID=  " & AcceptedAppId, "Zoom=    3", "Approximated=   False",
                                     "TextBox1=  speed = distance / time", "Identifier= D distance",
                                     "Identifier= S speed", "Identifier= T time"})
        Main = DralaNia.My.MyProject.Forms.Form1
        Main.Show()
        Application.DoEvents()
    End Sub

    <OneTimeTearDown>
    Public Sub StopProgram()
        File.Delete(IniFile)
    End Sub

    ' Calls a control's protected OnXxx method, as the window does.
    Friend Shared Sub Raise(ByVal c As Object, ByVal name As String, ByVal e As EventArgs)
        c.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    Friend Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        Raise(c, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    Friend Shared Sub Mouse(ByVal c As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal delta As Integer = 0)
        Raise(c, name, New MouseEventArgs(MouseButtons.Left, 1, x, y, delta))
    End Sub

    ' Runs action, and answers each dialog that it opens: an input box gets the answer and its
    ' default button is pressed; a message box is closed. Returns the names of the dialogs seen.
    Friend Shared Function WithDialogs(ByVal action As Action, Optional ByVal answer As String = "") As String
        Dim seen As String = ""
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot Main AndAlso o.Visible).ToArray
                                   seen &= d.GetType.Name & " "
                                   Dim box As TextBox = d.Controls.OfType(Of TextBox).FirstOrDefault
                                   If box Is Nothing Then
                                       d.Close()
                                   Else
                                       box.Text = answer
                                       d.AcceptButton.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        action()
        t.Dispose()
        Return seen.Trim
    End Function

    ' A click in the list of identifiers: column 0 is the letter, 1 the identifier.
    Friend Shared Function ClickList(ByVal row As Integer, ByVal column As Integer, Optional ByVal answer As String = "") As String
        Dim r As Rectangle = Main.ListView1.Items(row).SubItems(column).Bounds
        Return WithDialogs(Sub() Mouse(Main.ListView1, "OnMouseDown", r.X + 5, r.Y + r.Height \ 2), answer)
    End Function

    Friend Shared Function ListRows() As String
        Return String.Join(", ", Main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text.Trim & " " & i.SubItems(1).Text))
    End Function
End Class

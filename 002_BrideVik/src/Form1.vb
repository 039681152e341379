' Sets the window title and loads the settings on startup, then fills the rich text box with the
' first table of test results. Settings are saved again when the form closes. Pressing F1 to F4 in
' the box rebuilds it with the matching table.
Option Explicit On


Public Class Form1


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load INI file
        Me.Text = AppTitleAndVersion("")
        Load_INI()
        TestFunctions1(RichTextBox1)
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save INI file
        Save_INI()
    End Sub

    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox1.KeyDown
        ' F1 to F4 show the tables of TestFunctions1 to TestFunctions4.
        If (e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F4) Then RichTextBox1.Select(0, 0)
        Select Case e.KeyCode
            Case Keys.F1 : TestFunctions1(RichTextBox1)
            Case Keys.F2 : TestFunctions2(RichTextBox1)
            Case Keys.F3 : TestFunctions3(RichTextBox1)
            Case Keys.F4 : TestFunctions4(RichTextBox1)
        End Select
    End Sub

End Class

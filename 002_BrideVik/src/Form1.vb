Option Explicit On


Public Class Form1


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '[x] Load INI file
        Me.Text = AppTitleAndVersion("")
        Load_INI()
        ' Runs after Load_INI, and clears and refills the text box with both tables on every
        ' start.
        TestFunctions1(RichTextBox1)
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '[x] Save INI file
        Save_INI()
    End Sub

End Class

Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Public Class WolframTests
    Private ReadOnly F As Form1 = FormDriver.Main

    ''' <summary>
    ''' Runs before each test against the live Wolfram Alpha service, with the key from
    ''' WOLFRAM_APPID; the translation leaves y = x + x in box 2 for the buttons to send.
    ''' </summary>
    <SetUp>
    Public Sub TranslateBox1()
        AppId = FormDriver.AcceptedAppId
        F.RichTextBox1.Text = "y = x + x"
        F.btn_TranslateBaseFormula.PerformClick()
    End Sub

    <Test>
    Public Sub Simplify_WritesTheAnswerIntoBox3()
        F.btn_SimplifyWithWolfram.PerformClick()
        Assert.That(F.RichTextBox3.Text, [Is].EqualTo("y = 2*x"))
        Assert.That(F.btn_SolveWithWolfram.Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub Solve_WritesOneLinePerSolution()
        F.RichTextBox2.Text = "x ^ 2 = 4"
        F.btn_SolveWithWolfram.PerformClick()
        Assert.That(F.RichTextBox3.Lines, [Is].EqualTo({"x = -2", "x = 2"}))
    End Sub

    <Test>
    Public Sub WrongAppId_IsReported()
        ' An invalid key comes back as the Invalid appid message, which becomes this text, as the
        ' last OpenSiteAndRead case shows.
        AppId = "wrong"
        F.btn_SimplifyWithWolfram.PerformClick()
        Assert.That(F.RichTextBox3.Text, [Is].EqualTo("The APP-ID is not valid."))
    End Sub

    <Test>
    Public Sub Approximated_GivesDecimals_ThatTranslateBottomTurnsIntoCode()
        F.RichTextBox1.Text = "ratio * 3 = 2"
        F.btn_TranslateBaseFormula.PerformClick()
        F.chk_Approximated.Checked = True
        F.btn_SolveWithWolfram.PerformClick()
        ' Approximated adds the Approximate form pod state, so the answer comes as R≈ with six
        ' decimals; TRANSLATE bottom maps R back to ratio and ≈ to =.
        Assert.That(F.RichTextBox3.Text, [Is].EqualTo("R≈0.666667"))
        F.btn_TranslateReverseFormula.PerformClick()
        Assert.That(F.RichTextBox4.Text, [Is].EqualTo("ratio = 0.666667"))
        F.chk_MoreDigits.Checked = True
        F.btn_SolveWithWolfram.PerformClick()
        Assert.That(F.RichTextBox3.Text, [Is].EqualTo("R≈0.666666666666667"))
        ' Both boxes are reset because the form is shared with later tests.
        F.chk_MoreDigits.Checked = False
        F.chk_Approximated.Checked = False
    End Sub

    <Test>
    Public Sub Options_ApproximatedEnablesMoreDigits_AndTheWebPagesExcludeEachOther()
        F.chk_Approximated.Checked = True
        Assert.That(F.chk_MoreDigits.Enabled, [Is].True)
        F.chk_Approximated.Checked = False
        Assert.That(F.chk_MoreDigits.Enabled, [Is].False)
        F.chk_WebHTML.Checked = True
        F.chk_WebXML.Checked = True
        Assert.That(F.chk_WebHTML.Checked, [Is].False)
        F.chk_WebHTML.Checked = True
        Assert.That(F.chk_WebXML.Checked, [Is].False)
        F.chk_WebHTML.Checked = False
    End Sub

    <Test>
    Public Sub ClickInBox3_StopsWaiting()
        ' A server on this machine that takes the query and never answers.
        Dim silent As New TcpListener(IPAddress.Loopback, 0)
        ' Port 0 lets the system choose a free port, read back below from LocalEndpoint.
        silent.Start()
        Dim saved As IWebProxy = WebRequest.DefaultWebProxy
        ' Making the listener the default proxy sends the query there instead of to the service.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(silent.LocalEndpoint, IPEndPoint).Port)
        ' The timer fires on the UI thread while the wait loop calls Application.DoEvents; its
        ' click on box 3 calls Wolfram_StopWaiting, so the loop ends with Waiting false and the
        ' no-response text is written.
        Dim click As New Timer With {.Interval = 300}
        AddHandler click.Tick, Sub()
                                   click.Stop()
                                   FormDriver.Raise(F.RichTextBox3, "OnClick", EventArgs.Empty)
                               End Sub
        Try
            click.Start()
            F.btn_SimplifyWithWolfram.PerformClick()
            Assert.That(F.RichTextBox3.Text, [Is].EqualTo("No response from Wolfram Alpha"))
        Finally
            ' Restores the proxy even when the assertion fails, so later tests reach the service.
            WebRequest.DefaultWebProxy = saved
            silent.Stop()
            click.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' String.Format fills {0} with the timedout attribute and {1} with timedoutpods.
    ''' </summary>
    Private Const Head As String = "<queryresult success='true'" & vbLf & "    timedout='{0}'" & vbLf & "    timedoutpods='{1}'" & vbLf & "    version='2.6'>" & vbLf

    ''' <summary>
    ''' Result wins over Alternate form, which is used when alone; a timedout value is reported
    ''' instead of timedoutpods, which otherwise gets its own note; Invalid appid becomes the APP-ID
    ''' notice.
    ''' </summary>
    <TestCase("", "", "<pod title='Alternate form'><plaintext>a</plaintext></pod><pod title='Result'><plaintext>r</plaintext></pod>", "r")>
    <TestCase("", "", "<pod title='Alternate form'><plaintext>a</plaintext></pod>", "a")>
    <TestCase("Simplification", "Result", "", "Timed out : 'Simplification'")>
    <TestCase("", "Result", "", "Timed out pods : 'Result'")>
    <TestCase("", "", "<msg>Invalid appid</msg>", "The APP-ID is not valid.")>
    Public Sub OpenSiteAndRead_ReadsResultThenAlternate_AndNotesTimeoutsAndInvalidAppId(ByVal timedout As String, ByVal timedoutpods As String, ByVal body As String, ByVal expected As String)
        Dim page As String = Path.GetTempFileName
        File.WriteAllText(page, String.Format(Head, timedout, timedoutpods) & body & "</queryresult>")
        ' The page is read from a temporary file through its file URI, so no network is needed;
        ' each result ends with vbCrLf.
        Assert.That(OpenSiteAndRead(New Uri(page).AbsoluteUri), [Is].EqualTo(expected & vbCrLf))
        File.Delete(page)
    End Sub
End Class

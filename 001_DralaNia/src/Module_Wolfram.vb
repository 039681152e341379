Imports System.Net
Imports System.Threading

Module Module_Wolfram

    '=============================================================================
    '   Wolfram Alpha queries: the options set by Form1, the query URL, and the
    '   wait for the answer (off the UI thread, stopped by Wolfram_StopWaiting)
    '=============================================================================
    Friend AppId As String = ""
    Friend Wolfram_Approximated As Boolean
    Friend Wolfram_MoreDigits As Boolean
    Friend Wolfram_WebAsHTML As Boolean
    Friend Wolfram_WebAsXML As Boolean

    Private QueryInput As String
    Private QueryUrl As String
    Private NoticeLocation As Point
    Private Waiting As Boolean

    '=====================================================================================
    ' Builds the query: command, a space, and the lines of the expression joined by ", "
    '=====================================================================================
    Friend Sub Wolfram_CreateQuery(ByVal expression As String, ByVal command As String, ByVal location As Point)
        Dim lines() As String = SplitTextToLines(expression).Where(Function(l) l.Trim <> "").ToArray
        QueryInput = command & " " & String.Join(", ", lines)
        QueryUrl = "http://api.wolframalpha.com/v2/query?appid=" & AppId & _
                   "&input=" & WebUtility.UrlEncode(QueryInput) & "&format=plaintext"
        If Wolfram_Approximated Then
            QueryUrl &= "&podstate=Result__Approximate+form"
            If Wolfram_MoreDigits Then QueryUrl &= "&podstate=Result__More+digits"
        End If
        NoticeLocation = location
    End Sub

    '=====================================================================================
    ' Opens the query in the browser, or waits for the answer and writes it into rtb
    '=====================================================================================
    Friend Sub Wolfram_EvaluateAndGetResults(ByVal rtb As RichTextBox)
        If Wolfram_WebAsHTML Then
            Process.Start("https://www.wolframalpha.com/input/?i=" & WebUtility.UrlEncode(QueryInput))
            Return
        End If
        If Wolfram_WebAsXML Then
            Process.Start(QueryUrl)
            Return
        End If

        Dim result As String = ""
        Dim url As String = QueryUrl
        Dim worker As New Thread(Sub() result = OpenSiteAndRead(url))
        worker.IsBackground = True
        worker.Start()

        Dim f As Form = rtb.FindForm
        Dim notice As New ToolTip
        notice.Show("Waiting for Wolfram Alpha - click the box below to stop", f, f.PointToClient(NoticeLocation))

        ' The window stays responsive: a click in box 3 calls Wolfram_StopWaiting.
        Waiting = True
        While Waiting AndAlso worker.IsAlive
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        notice.Hide(f)
        notice.Dispose()

        If Waiting AndAlso result <> "" Then
            SetTextUsingUndo(rtb, RemoveTheFinalCrLf(result))
        Else
            SetTextUsingUndo(rtb, "No response from Wolfram Alpha")
        End If
        Waiting = False
    End Sub

    '=====================================================================================
    ' Ends a wait in progress; with no wait it does nothing
    '=====================================================================================
    Friend Sub Wolfram_StopWaiting()
        Waiting = False
    End Sub

End Module

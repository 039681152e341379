' Downloads a query result page and pulls out the text between each <plaintext> pair, starting at
' the first pod titled Result or, failing that, Alternate. Warning lines for timeouts and for an
' invalid application id are then put in front of that text. Any failure yields an empty string or
' whatever was collected so far.
Imports System.Net
Module Module_Web

    '======================================================================================
    '  Open a web site and returns the plain text results as string
    '======================================================================================
    Friend Function OpenSiteAndRead(ByVal url As String) As String

        ' Returned as collected so far when the download or parsing throws.
        Dim List As String = ""

        Try
            Dim response As String
            Using client As New WebClient
                response = client.DownloadString(url)
            End Using

            Dim pos As Integer
            Dim bpos As Integer
            Const findvalueStart1 As String = "pod title='Result"
            Const findvalueStart2 As String = "pod title='Alternate"
            Const findvalueStart3 As String = "<plaintext>"
            Const findvalueEnd As String = "</plaintext>"


            pos = response.IndexOf(findvalueStart1)
            ' Falls back to the Alternate pod when no Result pod is found.
            If pos <= 0 Then pos = response.IndexOf(findvalueStart2)

            ' Each pass takes the text of the next <plaintext> block after the previous end tag,
            ' so blocks of later pods are collected too. The loop stops when either tag is
            ' missing. Example: "<plaintext>42</plaintext>" adds "42" CRLF.
            If pos > 0 Then
                While True

                    bpos = response.IndexOf(findvalueStart3, pos)
                    If bpos < 0 Then Exit While

                    pos = response.IndexOf(findvalueEnd, bpos)
                    If pos < 0 Then Exit While

                    ' Skips past the opening tag so the tag itself is not copied.
                    bpos += findvalueStart3.Length
                    List &= response.Substring(bpos, pos - bpos) & vbCrLf
                End While
            End If

            ' Both helpers put their line in front, so the invalid-id line, added last, ends up
            ' first.
            AddTimedOutPods(response, List)
            AddInvalidAppID(response, List)
        Catch
        End Try

        Return List

    End Function

    '=====================================================================================
    ' TROVA gli eventuali "timeout" e avvisa 
    '=====================================================================================
    Private Sub AddTimedOutPods(ByVal page As String, ByRef response As String)
        Dim f As String = "timedout="
        Dim pos As Integer

        If page.Contains(f) Then
            pos = page.IndexOf(f)
            If pos > 0 Then
                ' The value runs to the next LF, or 16 characters when there is none. A value of
                ' '' means nothing timed out.
                Dim endpos As Integer = page.IndexOf(vbLf, pos)
                If endpos < 0 Then endpos = pos + 16
                pos += f.Length
                Dim s As String = page.Substring(pos, endpos - pos)
                If s <> "''" Then
                    response = "Timed out : " & s & vbCrLf & response
                    ' Only one timeout line is added. The pod check below runs only when the first
                    ' attribute is missing or empty.
                    Exit Sub
                End If
            End If
        End If

        f = "timedoutpods="
        If page.Contains(f) Then
            pos = page.IndexOf(f)
            If pos > 0 Then
                Dim endpos As Integer = page.IndexOf(vbLf, pos)
                ' The fallback length here is 32 characters instead of 16.
                If endpos < 0 Then endpos = pos + 32
                pos += f.Length
                Dim s As String = page.Substring(pos, endpos - pos)
                If s <> "''" Then
                    response = "Timed out pods : " & s & vbCrLf & response
                    Exit Sub
                End If
            End If
        End If

    End Sub

    '=====================================================================================
    ' TROVA gli errori per invalid APP-ID
    '=====================================================================================
    Private Sub AddInvalidAppID(ByVal page As String, ByRef response As String)
        Dim f As String = "Invalid appid"
        If page.Contains(f) Then
            ' A plain substring match anywhere in the page triggers the message.
            response = "The APP-ID is not valid." & vbCrLf & response
        End If
    End Sub

End Module

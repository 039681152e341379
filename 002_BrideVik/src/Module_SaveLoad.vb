Imports System.IO

Module Module_SaveLoad

    '=============================================================================
    ' === INI FILE: the bounds and state of Form1 ================================
    Friend GCI As Globalization.CultureInfo

    '=== Application Name and Version ====================================================
    Friend Function AppTitleAndVersion(Optional ByVal Title As String = "") As String
        If Title = "" Then Title = Replace(My.Application.Info.AssemblyName, "_", " ")
        Dim V() As String = Split(My.Application.Info.Version.ToString, ".")

        Return Title & " - V" & V(0) & "." & V(1)
    End Function

    '=====================================================================================
    ' INI file beside the program, one "name=   value" line for each parameter
    '=====================================================================================
    Private Function IniFileName() As String
        ' The file takes the executing assembly's name, such as "BrideVik_INI.txt" in the startup
        ' folder, and that is the name the tests delete.
        Return Application.StartupPath & "\" & Reflection.Assembly.GetExecutingAssembly.GetName.Name & "_INI.txt"
    End Function

    Private Function TabString(ByVal Name As String, ByVal Value As Integer) As String
        ' Pads the name so every value starts in the same column: "Form1_Top" has 9 characters and
        ' gets 13 spaces, and names longer than 22 get none because of Math.Max.
        Return Name & "=" & StrDup(Math.Max(0, 22 - Name.Length), " ") & Value.ToString(GCI)
    End Function

    '=====================================================================================
    ' Save INI to disk
    '=====================================================================================
    Friend Sub Save_INI()
        ' Minimized or maximized bounds are not what should be restored.
        Dim r As Rectangle = If(Form1.WindowState = FormWindowState.Normal, Form1.Bounds, Form1.RestoreBounds)
        ' An error while writing is caught and dropped, so the settings are just not saved.
        Try
            ' CreateText replaces any earlier file, so only the five lines below remain.
            Using sw As StreamWriter = File.CreateText(IniFileName())
                sw.WriteLine(TabString("Form1_Top", r.Top))
                sw.WriteLine(TabString("Form1_Left", r.Left))
                sw.WriteLine(TabString("Form1_Width", r.Width))
                sw.WriteLine(TabString("Form1_Height", r.Height))
                ' The state is written as its enum integer and comes last, so Load_INI sets it
                ' after the bounds.
                sw.WriteLine(TabString("Form1_WindowState", Form1.WindowState))
            End Using
        Catch
        End Try
    End Sub

    '=====================================================================================
    ' Load INI from disk; with no file the designer's bounds stay
    '=====================================================================================
    Friend Sub Load_INI()
        ' With no file, the window keeps the bounds it already has.
        If Not File.Exists(IniFileName()) Then Exit Sub
        For Each Line As String In File.ReadAllLines(IniFileName())
            ' InStr is 1-based and returns 0 when there is no "=", so such lines are skipped.
            Dim i As Integer = InStr(Line, "=")
            If i = 0 Then Continue For
            ' Val skips the padding spaces and reads the leading number, so "Form1_Top=   120"
            ' gives 120, and text that is not a number gives 0.
            Dim Value As Integer = Val(Mid(Line, i + 1))
            ' Names are trimmed before matching, and unknown names are ignored.
            Select Case Trim(Left(Line, i - 1))
                Case "Form1_Top" : Form1.Top = Value
                Case "Form1_Left" : Form1.Left = Value
                Case "Form1_Width" : Form1.Width = Value
                Case "Form1_Height" : Form1.Height = Value
                Case "Form1_WindowState" : Form1.WindowState = Value
            End Select
        Next
    End Sub

End Module

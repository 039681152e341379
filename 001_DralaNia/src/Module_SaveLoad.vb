' Saves the main window's geometry, zoom, option checkboxes, four text boxes, the application
' identifier and the identifiers to a "name = value" text file beside the executable, and restores
' them at start. Save_INI writes each entry through the TabString overloads, which line values up
' in a fixed column. Load_INI reads the file line by line, splits each line with ExtractParamName
' and picks the target by name. Multiline text is flattened by turning CRLF into "%M" on save and
' expanded back on load. After loading, LimitFormPosition clamps the window into the combined
' working area of all screens, which is kept in the module field SB.
Imports System.IO

Module Module_SaveLoad

    '=============================================================================
    '   Text strings are parsed for the following characters 
    '   in the strings at load and converted on save: 
    '       %M = Multiline
    ' === INI FILE =======================================================================

    Friend EventsAreEnabled As Boolean
    ''' <summary>
    ''' Culture passed to Double.ToString in TabString; if it is Nothing, the current culture is
    ''' used.
    ''' </summary>
    Friend GCI As Globalization.CultureInfo

    ''' <summary>
    ''' Grows by union on every GetMaxScreenBounds call and is never reset, so it only widens over
    ''' the run.
    ''' </summary>
    Private SB As Rectangle    ' Screen Bounds

    '=== Application Name and Version ====================================================
    Friend Function AppTitleAndVersion(Optional ByVal Title As String = "") As String
        ' With no title given, the assembly name is used with underscores shown as spaces.
        If Title = "" Then Title = Replace(My.Application.Info.AssemblyName, "_", " ")
        Dim V() As String = Split(My.Application.Info.Version.ToString, ".")

        Return Title & " - V" & V(0) & "." & V(1)
    End Function

    '=====================================================================================
    '  FORM LOCATION AND SIZE
    '=====================================================================================
    Friend Sub LimitFormPosition(ByVal f As Form)

        ' Only a Normal window is adjusted. Load_INI sets WindowState before calling this, so a
        ' restored maximized or minimized window is left alone.
        If f.WindowState <> FormWindowState.Normal Then Exit Sub

        ' SB must be up to date before EnsureFormVisible reads it, so the order of these two calls
        ' matters.
        GetMaxScreenBounds()
        EnsureFormVisible(f)

    End Sub

    Private Sub GetMaxScreenBounds()

        '= Max Screen Bounds ==============================================================
        For Each S As Screen In Screen.AllScreens
            ' Example: two 1920x1040 working areas side by side give a 3840-wide union.
            SB = Rectangle.Union(SB, S.WorkingArea)
        Next
        '==================================================================================

    End Sub

    Private Sub EnsureFormVisible(ByVal frm As Form)

        '* Limit the maximum size, position and visibility *********************************
        With frm
            ' Size is first capped to the combined area and then raised to at least 32x24, so the
            ' minimum wins when the two conflict.
            .Width = Math.Min(.Width, SB.Width)
            .Height = Math.Min(.Height, SB.Height)
            .Width = Math.Max(.Width, 32)
            .Height = Math.Max(.Height, 24)

            ' Keeps at least 50 px of the form left of the right edge and at least 100 px above
            ' the bottom edge.
            .Left = Math.Min(.Left, SB.Right - 50)
            .Top = Math.Min(.Top, SB.Bottom - 100)

            ' Keeps at least 150 px of the form right of the left edge, e.g. Width 800 with
            ' SB.Left 0 allows Left down to -650.
            .Left = Math.Max(.Left, SB.Left + 150 - .Width)
            ' The top may go at most 10 px above the combined area.
            .Top = Math.Max(.Top, SB.Top - 10)
        End With
        '***********************************************************************************

    End Sub

    '======================================================================================
    ' Returns the form coordinates as Rectangle
    '======================================================================================
    Friend Function GetFormRectangle(ByVal frm As Form) As Rectangle
        With frm
            ' A maximized or minimized form reports RestoreBounds, so the saved geometry is the
            ' Normal-state rectangle to restore.
            If .WindowState = FormWindowState.Normal Then
                Return .Bounds
            Else
                Return .RestoreBounds
            End If
        End With
    End Function

    '=======================================================================================
    'INI
    '=======================================================================================
    Private Function TabString(ByVal Name As String, Optional ByVal Value As Double = Double.NaN, Optional ByVal fmt As String = "") As String
        ' Pads values to column 22, e.g. "Zoom" gets 18 spaces. Names of 22 or more characters get
        ' none.
        Dim N As Integer = Math.Max(0, 22 - Name.Length)

        ' The NaN default means no value was given, and only the bare name is returned.
        If Double.IsNaN(Value) Then Return Name
        Return Name & "=" & StrDup(N, " ") & Value.ToString(fmt, GCI)
    End Function
    Private Function TabString(ByVal Name As String, ByVal Value As Boolean) As String
        Dim N As Integer = Math.Max(0, 22 - Name.Length)

        Return Name & "=" & StrDup(N, " ") & Value.ToString
    End Function
    Private Function TabString(ByVal Name As String, ByVal Value As String) As String
        Dim N As Integer = Math.Max(0, 22 - Name.Length)

        Return Name & "=" & StrDup(N, " ") & Value
    End Function

    ''' <summary>
    ''' Val reads only a dot as the decimal point, so "3,5" is turned into "3.5" and read as 3.5.
    ''' </summary>
    Private Function Val_Double(ByVal l As String) As Double
        Return Val(l.Replace(",", "."))
    End Function
    ''' <summary>
    ''' Val stops at the first character that is not numeric and gives 0 for empty text. The Double
    ''' result is converted to Integer on return, so "12px" gives 12.
    ''' </summary>
    Private Function Val_Int(ByVal l As String) As Integer
        Return Val(l)
    End Function
    ''' <summary>
    ''' Returns the trimmed text before the first "=" and leaves the trimmed rest in s through
    ''' ByRef. A line with no "=", such as a header, returns the whole line and leaves s empty.
    ''' Example: "Zoom=   3" gives "Zoom" with s = "3".
    ''' </summary>
    Private Function ExtractParamName(ByRef s As String) As String

        Dim i As Integer
        i = InStr(s, "=")
        If i > 0 Then
            ExtractParamName = Trim(Left(s, i - 1))
            s = Trim(Mid(s, i + 1))
        Else
            ExtractParamName = Trim(s)
            s = ""
        End If

    End Function

    '=====================================================================================
    ' Save INI to disk
    '=====================================================================================
    Private Function AssemblyName() As String
        ' This name gives the settings file its name, "<name>_INI.txt", in the startup folder.
        Return Reflection.Assembly.GetExecutingAssembly.GetName.Name
    End Function
    Friend Sub Save_INI()
        Dim sw As StreamWriter
        Dim fileName As String = Application.StartupPath & "\" & AssemblyName() & "_INI.txt"

        '- Open file --------------------------------------
        sw = Nothing
        ' Any exception ends writing silently and leaves a partial file. The Close below still
        ' runs.
        Try
            sw = File.CreateText(fileName)
            sw.WriteLine(" Wolfram Alpha application identifier")
            sw.WriteLine("===========================================")
            sw.WriteLine(TabString("APP-ID", AppId))
            sw.WriteLine(" Program Params")
            sw.WriteLine("===========================================")
            ' GetFormRectangle makes a maximized window save its restore bounds rather than the
            ' full-screen size.
            With GetFormRectangle(Form1) ' .RestoreBounds
                sw.WriteLine(TabString("Form1_Top", .Top))
                sw.WriteLine(TabString("Form1_Left", .Left))
                sw.WriteLine(TabString("Form1_Width", .Width))
                sw.WriteLine(TabString("Form1_Height", .Height))
            End With
            ' The enum is written as its number, which Load_INI reads back with Val_Int.
            sw.WriteLine(TabString("Form1_WindowState", Form1.WindowState))
            sw.WriteLine(TabString("Zoom", Form1.MyTrackBar1.Value))
            sw.WriteLine("")
            sw.WriteLine(" Options")
            sw.WriteLine("===========================================")
            sw.WriteLine(TabString("Approximated", Form1.chk_Approximated.Checked))
            sw.WriteLine(TabString("MoreDigits", Form1.chk_MoreDigits.Checked))
            sw.WriteLine(TabString("WebHTML", Form1.chk_WebHTML.Checked))
            sw.WriteLine(TabString("WebXML", Form1.chk_WebXML.Checked))
            sw.WriteLine("")
            sw.WriteLine(" Strings")
            sw.WriteLine("===========================================")
            ' The text is made CRLF-only first so that MultilineToString can flatten every line
            ' break to "%M" and each box fits on one line.
            sw.WriteLine(TabString("TextBox1", MultilineToString(GetTextWithCRLF(Form1.RichTextBox1))))
            sw.WriteLine(TabString("TextBox2", MultilineToString(GetTextWithCRLF(Form1.RichTextBox2))))
            sw.WriteLine(TabString("TextBox3", MultilineToString(GetTextWithCRLF(Form1.RichTextBox3))))
            sw.WriteLine(TabString("TextBox4", MultilineToString(GetTextWithCRLF(Form1.RichTextBox4))))
            sw.WriteLine("")
            sw.WriteLine(" Identifiers")
            sw.WriteLine("===========================================")
            ' On load, only lines named "Identifier" are passed to AddIdentifierFromString.
            sw.Write(GetIdentifiersAsString)

        Catch
        End Try

        '- Close file --------------------------------------
        Try : sw.Close() : Catch : End Try

    End Sub

    '=====================================================================================
    ' Load INI from disk
    '=====================================================================================
    Friend Sub Load_INI()
        ' A line that fails, for example an out-of-range Zoom value, is skipped and reading goes
        ' on with the next line.
        On Error Resume Next

        Dim Fn As String = Application.StartupPath & "\" & AssemblyName() & "_INI.txt"
        Dim sr As StreamReader
        Dim Line As String
        Dim Par As String

        ' With no file, the controls keep their defaults, but the position is still clamped below.
        If My.Computer.FileSystem.FileExists(Fn) Then
            sr = File.OpenText(Fn)
            While (sr.EndOfStream = False)
                Line = sr.ReadLine

                'String Params . . .
                Par = ExtractParamName(Line)
                ' Header and unknown lines fall through with no effect. Matching is exact and
                ' case-sensitive.
                Select Case Par

                    ' The raw string is kept, since Val would cut it at the first non-numeric
                    ' character.
                    Case "APP-ID" : AppId = Line ' NO VAL ON STRINGS!
                    Case "Form1_Top" : Form1.Top = Val_Int(Line)
                    Case "Form1_Left" : Form1.Left = Val_Int(Line)
                    Case "Form1_Width" : Form1.Width = Val_Int(Line)
                    Case "Form1_Height" : Form1.Height = Val_Int(Line)
                    ' This is applied after the geometry because the file lists it later, and
                    ' LimitFormPosition then sees the final state.
                    Case "Form1_WindowState" : Form1.WindowState = Val_Int(Line)
                    Case "Zoom" : Form1.MyTrackBar1.Value = Val_Int(Line)

                    ' Only the exact text "True", as Boolean.ToString writes it, checks the box.
                    ' Any other value clears it.
                    Case "Approximated" : Form1.chk_Approximated.Checked = (Line = "True")
                    Case "MoreDigits" : Form1.chk_MoreDigits.Checked = (Line = "True")
                    Case "WebHTML" : Form1.chk_WebHTML.Checked = (Line = "True")
                    Case "WebXML" : Form1.chk_WebXML.Checked = (Line = "True")

                    ' Text is assigned directly, so the loaded value is not an undo step.
                    Case "TextBox1" : Form1.RichTextBox1.Text = StringToMultiline(Line)
                    Case "TextBox2" : Form1.RichTextBox2.Text = StringToMultiline(Line)
                    Case "TextBox3" : Form1.RichTextBox3.Text = StringToMultiline(Line)
                    Case "TextBox4" : Form1.RichTextBox4.Text = StringToMultiline(Line)

                    Case "Identifier" : AddIdentifierFromString(Line)

                End Select
            End While
            sr.Close()
        End If

        ' Runs whether or not the file existed, so stored coordinates from a different screen
        ' layout are pulled back into view.
        LimitFormPosition(Form1)

    End Sub
    '=====================================================================================
    ' Converts Multiline to String
    '=====================================================================================
    Private Function StringToMultiline(s As String) As String
        ' The inverse of MultilineToString below. The round trip depends on the saved text holding
        ' only CRLF line breaks.
        Return s.Replace("%M", vbCrLf)
    End Function
    Private Function MultilineToString(s As String) As String
        Return s.Replace(vbCrLf, "%M")
    End Function

End Module

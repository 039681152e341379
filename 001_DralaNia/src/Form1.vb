' Main window of a formula helper: the formula typed in RichTextBox1 is turned into math notation
' in RichTextBox2, sent with a "simplify" or "solve" request to the Wolfram_ routines whose
' results go into RichTextBox3, and turned back into code notation in RichTextBox4.
' ParseIdentifiers and AddIdentifiersToListView fill a list where the user can change the letter
' or letter case for each identifier, which redoes the RichTextBox1 to RichTextBox2 translation.
' The Test button substitutes a chosen "name = expression" line back into the base formula. Check
' box options are copied into the Wolfram_ fields just before each query, and the action buttons
' stay disabled until it returns.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO


Public Class Form1

#Region "Form Load and Closing"
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Setup order matters: Load_INI runs before SetZoom, so the zoom is taken from whatever
        ' trackbar value is in place after loading, and the identifier list gets its columns from
        ' ListView_Init before AddIdentifiersToListView fills it.
        Me.Text = AppTitleAndVersion("")
        Load_INI()
        SetZoom()
        MathConverter_Init()
        ListView_Init()
        AddIdentifiersToListView(ListView1)
        AddContextMenu(RichTextBox1)
        AddContextMenu(RichTextBox2)
        AddContextMenu(RichTextBox3)
        AddContextMenu(RichTextBox4)
        SuppressSounds_AndCorrect_CtrlKeys_and_Undo(RichTextBox1)
        SuppressSounds_AndCorrect_CtrlKeys_and_Undo(RichTextBox2)
        SuppressSounds_AndCorrect_CtrlKeys_and_Undo(RichTextBox3)
        SuppressSounds_AndCorrect_CtrlKeys_and_Undo(RichTextBox4)
        Me.Refresh()
        ' Full opacity is set only after every control is configured and repainted.
        Opacity = 1
        btn_TranslateBaseFormula.Select()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Wolfram_StopWaiting runs before Save_INI, so a pending query is stopped before settings
        ' are written.
        Wolfram_StopWaiting()
        Save_INI()
    End Sub

    ' ----------------------------------------------------------------------------------------------------------------------------
    ' FORM RESIZE
    ' ----------------------------------------------------------------------------------------------------------------------------
    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim h As Integer
        Dim y As Integer
        ' The four text boxes share whatever height is left after 160 pixels are set aside for the
        ' button rows and margins, e.g. a client height of 960 gives h = (960 - 160) \ 4 = 200.
        h = (Me.ClientSize.Height - 160) \ 4

        ' pann 1
        RichTextBox1.Height = h
        ' Each button row sits 2 pixels below its text box, labels are 6 pixels lower to line up
        ' with the buttons, and the next text box starts 26 pixels below the row; with h = 200,
        ' RichTextBox2.Top is RichTextBox1.Top + 228.
        y = RichTextBox1.Top + RichTextBox1.Height + 2
        PictureBox1.Top = y
        Label3.Top = y + 6
        btn_TranslateBaseFormula.Top = y
        Label4.Top = y + 6

        ' pann 2
        RichTextBox2.Top = y + 26
        RichTextBox2.Height = h
        y = RichTextBox2.Top + RichTextBox2.Height + 2
        PictureBox2.Top = y
        Label5.Top = y + 6
        btn_SimplifyWithWolfram.Top = y
        Label6.Top = y + 6
        btn_SolveWithWolfram.Top = y
        Label7.Top = y + 6

        ' pann 3
        RichTextBox3.Top = y + 26
        RichTextBox3.Height = h
        y = RichTextBox3.Top + RichTextBox3.Height + 2
        PictureBox3.Top = y
        Label8.Top = y + 6
        btn_TranslateReverseFormula.Top = y
        Label9.Top = y + 6
        btn_Test.Top = y

        ' pann 4
        RichTextBox4.Top = y + 26
        RichTextBox4.Height = h
    End Sub

    Private Sub RichTextBox3_Click(sender As Object, e As EventArgs) Handles RichTextBox3.Click
        ' A click in the result box stops a pending Wolfram wait, the same call made when the form
        ' closes.
        Wolfram_StopWaiting()
    End Sub
#End Region

#Region "Zoom texts"
    Private Sub MyTrackBar1_Scroll(sender As Object, e As EventArgs) Handles MyTrackBar1.Scroll
        SetZoom()
    End Sub

    Private Sub SetZoom()
        Dim k As Single
        ' Each trackbar step adds a tenth to the zoom, e.g. a value of 5 gives 1.5 and 0 gives 1,
        ' and the same factor goes to all four text boxes.
        k = 1 + MyTrackBar1.Value / 10.0!
        RichTextBox1.ZoomFactor = k
        RichTextBox2.ZoomFactor = k
        RichTextBox3.ZoomFactor = k
        RichTextBox4.ZoomFactor = k
    End Sub
#End Region

#Region "Activate window on child click"
    <DebuggerStepThrough()> Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_PARENTNOTIFY As Integer = &H210
        ' WM_PARENTNOTIFY reaches the form when something happens in a child window, such as a
        ' mouse click; if the form itself does not hold focus it is activated, so clicking a
        ' control of an inactive window also brings the window forward.
        If (m.Msg = WM_PARENTNOTIFY) Then
            If (Me.Focused = False) Then
                Me.Activate()
            End If
        End If
        ' The message is always passed on, so normal handling of WM_PARENTNOTIFY and every other
        ' message is kept.
        MyBase.WndProc(m)
    End Sub
#End Region

#Region "Math websites"
    Private Sub btn_WolframAlpha_Click(sender As Object, e As EventArgs) Handles btn_WolframAlpha.Click
        Process.Start("https://www.wolframalpha.com")
    End Sub

    Private Sub btn_OpenCymath_Click(sender As Object, e As EventArgs) Handles btn_OpenCymath.Click
        Process.Start("https://www.cymath.com")
    End Sub

    Private Sub btn_MathSymbols_Click(sender As Object, e As EventArgs) Handles btn_MathSymbols.Click
        Process.Start("https://www.rapidtables.com/math/symbols/Basic_Math_Symbols.html")
    End Sub

    Private Sub btn_OpenMicrosoftMath_Click(sender As Object, e As EventArgs) Handles btn_OpenMicrosoftMath.Click
        Dim s As String
        Dim r As Integer
        s = "C:\Program Files\Microsoft Mathematics\MathApp.exe"
        ' The program is looked for only at this fixed path; if it is missing the user may choose
        ' to open the download page instead.
        If (File.Exists(s)) Then
            Process.Start(s)
        Else
            r = MessageBox.Show("Please install Microsoft Mathematics" + vbCrLf + vbCrLf + "Would you like to install it now?", "Message from MathHelper", MessageBoxButtons.YesNo)
            If (r = DialogResult.Yes) Then
                Process.Start("https://www.microsoft.com/en-us/download/details.aspx?id=15702")
            End If
        End If
    End Sub

    Private Sub btn_OpenExamples_Click(sender As Object, e As EventArgs) Handles btn_OpenExamples.Click
        ' The relative name is resolved against the current working directory and opened with the
        ' program associated with .txt files.
        Process.Start("examples.txt")
    End Sub
#End Region

#Region "Translate formulas"
    ' -------------------------------------------------------------------------------------------------------------------------------------
    ' BASE formula
    ' -------------------------------------------------------------------------------------------------------------------------------------
    Private Sub btn_TranslateBaseFormula_Click(sender As Object, e As EventArgs) Handles btn_TranslateBaseFormula.Click
        TranslateBaseFormula()
    End Sub

    Private Sub TranslateBaseFormula()
        ' Identifiers are parsed from the base formula first, so the list and the translation
        ' below both use the current identifier table.
        ParseIdentifiers(GetTextWithCRLF(RichTextBox1))
        AddIdentifiersToListView(ListView1)
        SetTextUsingUndo(RichTextBox2, TranslateToMathNotation(GetTextWithCRLF(RichTextBox1)))
    End Sub

    ' *************************************************************************************************************************************
    ' WOLFRAM  SolveSimplifyEval
    ' *************************************************************************************************************************************
    Private Sub btn_SimplifyWithWolfram_Click(sender As Object, e As EventArgs) Handles btn_SimplifyWithWolfram.Click
        ' Results are written while the zoom is 1, and SetZoom afterwards reapplies the trackbar
        ' zoom to all four boxes.
        RichTextBox3.ZoomFactor = 1
        DisableControls()
        ' Options are copied from the check boxes just before the query is built, so changes made
        ' after this point do not affect it.
        InitWolframOptions()
        Wolfram_CreateQuery(GetTextWithCRLF(RichTextBox2), "simplify", Me.PointToScreen(btn_SimplifyWithWolfram.Location))
        Wolfram_EvaluateAndGetResults(RichTextBox3)
        SetZoom()
        EnableControls()
        ' The web output options are cleared after each query, so they apply to one query only.
        chk_WebHTML.Checked = False
        chk_WebXML.Checked = False
    End Sub

    Private Sub btn_SolveWithWolfram_Click(sender As Object, e As EventArgs) Handles btn_SolveWithWolfram.Click
        RichTextBox3.ZoomFactor = 1
        DisableControls()
        InitWolframOptions()
        Wolfram_CreateQuery(GetTextWithCRLF(RichTextBox2), "solve", Me.PointToScreen(btn_SolveWithWolfram.Location))
        Wolfram_EvaluateAndGetResults(RichTextBox3)
        SetZoom()
        EnableControls()
        chk_WebHTML.Checked = False
        chk_WebXML.Checked = False
    End Sub

    ' -------------------------------------------------------------------------------------------------------------------------------------
    ' DISABLE and ENABLE while Wolfram is working
    ' -------------------------------------------------------------------------------------------------------------------------------------
    Dim Buttons_OldColor As Color
    Private Sub DisableControls()
        ' Only the base button's color is saved, and EnableControls gives that one color back to
        ' all four buttons.
        Buttons_OldColor = btn_TranslateBaseFormula.BackColor
        btn_TranslateBaseFormula.BackColor = Color.Transparent
        btn_SimplifyWithWolfram.BackColor = Color.Transparent
        btn_SolveWithWolfram.BackColor = Color.Transparent
        btn_TranslateReverseFormula.BackColor = Color.Transparent
        btn_TranslateBaseFormula.Enabled = False
        btn_SimplifyWithWolfram.Enabled = False
        btn_SolveWithWolfram.Enabled = False
        btn_TranslateReverseFormula.Enabled = False
        ' Focus moves to a label so it does not stay on a button that has just been disabled.
        Label1.Focus()
    End Sub

    Private Sub EnableControls()
        btn_TranslateBaseFormula.BackColor = Buttons_OldColor
        btn_SimplifyWithWolfram.BackColor = Buttons_OldColor
        btn_SolveWithWolfram.BackColor = Buttons_OldColor
        btn_TranslateReverseFormula.BackColor = Buttons_OldColor
        btn_TranslateBaseFormula.Enabled = True
        btn_SimplifyWithWolfram.Enabled = True
        btn_SolveWithWolfram.Enabled = True
        btn_TranslateReverseFormula.Enabled = True
    End Sub

    ' -------------------------------------------------------------------------------------------------------------------------------------
    ' REVERSE formula
    ' -------------------------------------------------------------------------------------------------------------------------------------
    Private Sub btn_TranslateReverseFormula_Click(sender As Object, e As EventArgs) Handles btn_TranslateReverseFormula.Click
        SetTextUsingUndo(RichTextBox4, TranslateToDotNetNotation(GetTextWithCRLF(RichTextBox3)))
    End Sub

    ' *************************************************************************************************************************************
    ' TEST
    ' *************************************************************************************************************************************
    Private Sub btn_Test_Click(sender As Object, e As EventArgs) Handles btn_Test.Click
        Dim s As String = ""
        Dim i As Integer
        Dim s2 As String
        Dim s3 As String
        Dim s4 As String
        With RichTextBox4
            ' With a single line the whole text is used; otherwise the line holding the selection
            ' start is selected and read, so the user picks a line by placing the cursor on it.
            If (.Lines.Count = 1) Then
                .SelectAll()
            Else
                SelectLine(RichTextBox4, GetFirstSelectedLineIndex(RichTextBox4))
            End If
            s = GetFirstSelectedLine(RichTextBox4)
        End With
        ' The identifier table is rebuilt from the base formula so the translations below use
        ' current letters.
        ParseIdentifiers(GetTextWithCRLF(RichTextBox1))
        AddIdentifiersToListView(ListView1)
        i = s.IndexOf("=")
        ' Without an "=" there is nothing to substitute and the base formula is left unchanged.
        If (i < 0) Then Exit Sub
        s3 = " " + Microsoft.VisualBasic.Left(s, i)
        ' The left side is translated and padded with spaces so that Replace below matches it only
        ' as a whole space-separated token, e.g. " x " but not the x inside " xy ".
        s3 = " " + TranslateToMathNotation(s3).Trim() + " "

        s4 = s.Substring(i + 1)
        ' The right side is wrapped in parentheses so that it keeps its grouping once it is put
        ' inside a larger expression.
        s4 = " (" + TranslateToMathNotation(s4).Trim() + ") "

        s2 = RichTextBox1.Text
        ' A trailing space is added so that a variable at the very end of the translated formula
        ' can still match the space-padded name.
        s2 = TranslateToMathNotation(s2) + " "
        ' Every occurrence of the name is replaced, then the result is converted back to code
        ' notation and put in RichTextBox1, and TranslateBaseFormula refreshes RichTextBox2 from
        ' it.
        s2 = s2.Replace(s3, s4)
        s2 = TranslateToDotNetNotation(s2)

        SetTextUsingUndo(RichTextBox1, s2)
        TranslateBaseFormula()

        SetTextUsingUndo(RichTextBox3, "The variable """ + s3.Trim() + """ has been substituted" + vbCrLf + "Now you can test if the equation is ""TRUE""" + vbCrLf + "Press ""Simplify""")
    End Sub
#End Region

#Region "wolfram options"
    Private Sub chk_Approximated_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Approximated.CheckedChanged
        ' The extra digits option can be changed only while approximated results are chosen.
        If (chk_Approximated.Checked) Then
            chk_MoreDigits.Enabled = True
        Else
            chk_MoreDigits.Enabled = False
        End If
    End Sub

    Private Sub chk_WebSiteHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chk_WebHTML.CheckedChanged
        ' HTML and XML web output are mutually exclusive; clearing the other box fires its
        ' handler, which does nothing because that box is now unchecked.
        If (chk_WebHTML.Checked) Then chk_WebXML.Checked = False
    End Sub

    Private Sub chk_WebSiteXML_CheckedChanged(sender As Object, e As EventArgs) Handles chk_WebXML.CheckedChanged
        If (chk_WebXML.Checked) Then chk_WebHTML.Checked = False
    End Sub

    Private Sub InitWolframOptions()
        Wolfram_Approximated = chk_Approximated.Checked
        Wolfram_MoreDigits = chk_MoreDigits.Checked
        Wolfram_WebAsHTML = chk_WebHTML.Checked
        Wolfram_WebAsXML = chk_WebXML.Checked
    End Sub
#End Region

#Region "ListView for identifiers"
    Private Sub ListView_Init()
        With ListView1

            .Clear()
            .Columns.Add("Letter", 48, HorizontalAlignment.Center)
            .Columns.Add("Identifier", 192, HorizontalAlignment.Left)
            .View = View.Details

            ' HideSelection is set again further down, and the later value True is the one that
            ' stays.
            .HideSelection = False
            .LabelEdit = True

            .AllowColumnReorder = False

            .CheckBoxes = False

            ' Seleziona l'intera riga quando viene selezionato 
            ' un elemento, per impostazione predefinita solo il primo 
            ' elemento colonna è selezionato. 
            .FullRowSelect = True

            ' Nota: visualizza le linee della griglia nella vista dettagliata. 
            .HideSelection = True
            .GridLines = True

            ' Specificare il tipo di ordinamento per determinare il tipo 
            ' in cui gli elementi vengono visualizzati in ListView1. 
            .Sorting = SortOrder.None
            .BringToFront()
            ' The list is never reached with Tab, and the GotFocus handler below hands focus to
            ' Label1 whenever the list gets it.
            .TabStop = False
        End With
    End Sub

    Private Sub ListView1_GotFocus(sender As Object, e As EventArgs) Handles ListView1.GotFocus
        Label1.Select()
    End Sub

    Private Sub ListView1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListView1.MouseDown
        Dim lv As ListView
        Dim n_row As Integer
        Dim n_col As Integer
        lv = CType(sender, ListView)
        ' Clicks outside the client area and clicks below the last row (n_row = -1) are ignored.
        If (Not lv.ClientRectangle.Contains(e.Location)) Then Exit Sub
        n_row = GetListViewItemIndex(lv, e)
        n_col = GetListViewSubitemIndex(lv, e)
        If (n_row < 0) Then Exit Sub
        If (n_col = 0) Then
            ' --- change single letter ---
            Dim pt As Point
            Dim s As String
            pt = lv.Location
            ' The input box is placed left of the list near the clicked row: 200 pixels left of
            ' the list and 12 below the row top, converted to screen coordinates, plus a further
            ' 52 and 10 in the InputBox call.
            pt.Y = pt.Y + lv.Items(n_row).Position.Y + 12
            pt.X = pt.X - 200
            pt = Me.PointToScreen(pt)
            s = InputBox(vbCrLf + vbCrLf + "Please enter the new letter for """ + (lv.Items(n_row).Text.Trim()) + """", "", "", pt.X + 52, pt.Y + 10)
            If (s = "") Then Exit Sub
            s = s.Trim()
            If (s = "") Then Exit Sub
            ' Only the first character of the trimmed entry is kept, e.g. "ab" becomes "a".
            s = s(0)
            If (s = "e") Then
                MessageBox.Show("The letter ""e"" is reserved for logarithm base", "Message from MathHelper")
                Exit Sub
            ElseIf (s = "i") Then
                MessageBox.Show("The letter ""i"" is reserved for immaginary symbol", "Message from MathHelper")
                Exit Sub
            ElseIf (s = "n") Then
                MessageBox.Show("The letter ""n"" is reserved for the ""π n"" construct", "Message from MathHelper")
                Exit Sub
            ElseIf (GetIdentifierSingleLetterIndex(s) > -1) Then
                If (GetIdentifierSingleLetterIndex(s) <> n_row) Then
                    MessageBox.Show("The letter """ + s + """ is already used", "Message from MathHelper")
                    Exit Sub
                End If
            End If


            ' The identifier array and the list row are both updated before RichTextBox2 is
            ' translated again from RichTextBox1 with the new letter.
            SetLetterToIdentifierArray(n_row, s)
            SetSingleLetterToListView(n_row, s)
            SetTextUsingUndo(RichTextBox2, TranslateToMathNotation(GetTextWithCRLF(RichTextBox1)))
        Else
            ' --- change case of full word identifier ---
            Dim id As String
            id = lv.Items(n_row).Text.Trim()
            ' The text comes from the row's first column; a first character code below 97 (below
            ' "a", so any capital letter) makes it lower case, otherwise upper case, e.g. "X"
            ' becomes "x" and "x" becomes "X".
            If (Asc(id) < 97) Then
                id = id.ToLower ' from UPPER to lower
            Else
                id = id.ToUpper ' from lower to UPPER
            End If
            SetLetterToIdentifierArray(n_row, id)
            SetSingleLetterToListView(n_row, id)
            SetTextUsingUndo(RichTextBox2, TranslateToMathNotation(GetTextWithCRLF(RichTextBox1)))
        End If
    End Sub

    Private Sub SetSingleLetterToListView(ByVal line As Integer, ByVal s As String)
        ' Five leading spaces push the letter toward the middle of the column, and readers trim
        ' them off again.
        ListView1.Items(line).Text = "     " + s
    End Sub

    Private Function GetListViewItemIndex(lv As ListView, e As MouseEventArgs) As Integer
        Dim hit_test As ListViewHitTestInfo

        ' Get the item index.
        hit_test = lv.HitTest(e.X, e.Y)
        If hit_test.Item Is Nothing Then
            GetListViewItemIndex = -1
        Else
            GetListViewItemIndex = hit_test.Item.Index
        End If
    End Function

    Private Function GetListViewSubitemIndex(lv As ListView, e As MouseEventArgs) As Integer
        Dim hit_test As ListViewHitTestInfo

        ' Get the subitem index.
        hit_test = lv.HitTest(e.X, e.Y)
        If hit_test.Item Is Nothing Then
            GetListViewSubitemIndex = -1
        Else
            ' The index of the clicked subitem within its row, so 0 is the letter column; -1 comes
            ' back when no row was hit.
            GetListViewSubitemIndex = hit_test.Item.SubItems.IndexOf(hit_test.SubItem)
        End If
    End Function
#End Region

End Class

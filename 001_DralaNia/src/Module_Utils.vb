''' <summary>
''' String helpers for whitespace and line splitting, plus helpers for RichTextBox controls. The
''' line helpers turn WordWrap off while they work so that line indices count real lines and match
''' the Lines array, then set WordWrap back to True. SuppressSounds_AndCorrect_CtrlKeys_and_Undo
''' hooks a KeyDown handler that marks boundary navigation keys as handled and replaces Ctrl+V with
''' a plain-text paste and Ctrl+Z with Undo. AddContextMenu builds an edit menu whose items carry
''' the target box in Tag, and its Opening handler enables items by fixed index, so the item order
''' and the separators must stay as built.
''' </summary>
Module Module_Utils

    '=== Convert multiple spaces in a single ==========================================
    Friend Function ReplaceMultipleSpacesAndTabAndTrim(ByVal s As String) As String
        ' Empty input, including Nothing, which equals "" in VB, is returned unchanged.
        If s = "" Then Return s
        ' Tabs become spaces first so they collapse together with runs of spaces.
        s = s.Replace(vbTab, " ")
        ' A single Replace only halves a run, e.g. four spaces become two, so the loop repeats
        ' until no double space remains.
        While s.Contains("  ")
            s = s.Replace("  ", " ")
        End While
        Return s.Trim
    End Function
    '====== REMOVE ALL SPACES AND TAB =====================================================
    Friend Function RemoveAllSpacesAndTab(ByVal s As String) As String
        If s = "" Then Return s
        ' Tabs are turned into spaces so the Replace below removes them too. One Replace pass
        ' removes every space, so the loop body runs once.
        s = s.Replace(vbTab, " ")
        While s.Contains(" ")
            s = s.Replace(" ", "")
        End While
        Return s
    End Function
    '====== CONTAINS STRING ==============================================================
    Friend Function ArrayContainsString(ByVal sa() As String, ByVal s As String) As Boolean
        ' The compare is exact and case-sensitive. Returns True on the first match.
        For Each x As String In sa
            If s = x Then Return True
        Next
        Return False
    End Function
    '====== SPLIT TEXT TO LINES ==========================================================
    Friend Function SplitTextToLines(ByVal s As String) As String()
        ' Dropping LF turns each CRLF into a single CR, so splitting on CR gives one entry per
        ' line, e.g. "a" CRLF "b" gives {"a", "b"}.
        s = s.Replace(vbLf, "")
        Return s.Split(vbCr)
    End Function

    '=====================================================================================
    '  RICHTEXBOXES UTILS
    '=====================================================================================
    '====== GET FIRST LINE ===============================================================
    Friend Function GetFirstSelectedLine(ByVal rtb As RichTextBox) As String
        ' With word wrap on, GetLineFromCharIndex would count wrapped display lines, which do not
        ' match Lines. WordWrap is set back to True afterwards whatever it was before.
        rtb.WordWrap = False
        Dim iFirstChar As Integer = rtb.SelectionStart
        Dim iFirstLine As Integer = rtb.GetLineFromCharIndex(iFirstChar)
        rtb.WordWrap = True
        ' Returns "" when the index falls outside Lines, e.g. for an empty box.
        If iFirstLine >= 0 AndAlso iFirstLine < rtb.Lines.Length Then Return rtb.Lines(iFirstLine)
        Return ""
    End Function
    Friend Function GetFirstSelectedLineIndex(ByVal rtb As RichTextBox) As Integer
        rtb.WordWrap = False
        Dim iFirstChar As Integer = rtb.SelectionStart
        Dim iFirstLine As Integer = rtb.GetLineFromCharIndex(iFirstChar)
        rtb.WordWrap = True
        Return iFirstLine
    End Function

    '=== Set selection of a single line ==================================================
    Friend Sub SelectLine(ByVal rtb As RichTextBox, ByVal line As Integer)
        Dim iFirstChar As Integer
        Dim iLen As Integer
        rtb.WordWrap = False
        ' A line index out of range collapses the selection to the start instead of throwing.
        If line >= 0 AndAlso line < rtb.Lines.Length AndAlso rtb.Lines.Length > 0 Then
            iFirstChar = rtb.GetFirstCharIndexFromLine(line)
            iLen = rtb.Lines(line).Length
            rtb.Select(iFirstChar, iLen)
        Else
            rtb.Select(0, 0)
        End If
        rtb.WordWrap = True
    End Sub

    '=== Sound and keys supression for RichTextBoxes =====================================
    Friend Sub SuppressSounds_AndCorrect_CtrlKeys_and_Undo(ByVal rtb As RichTextBox)
        ' Each call adds another handler, so calling it twice on the same box runs RTB_KeyDown
        ' twice per key.
        AddHandler rtb.KeyDown, AddressOf RTB_KeyDown
    End Sub

    Private Sub RTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Handled is set for Up on the first line, Down on the last line, Right at the end, Left
        ' at the start, and Backspace at the start with nothing selected.
        Dim rtb As RichTextBox = CType(sender, RichTextBox)

        '.. this traps first Up arrow, last Down arrow, first Left arrow, last Right arrow, and also "Backspace"
        If (rtb.GetLineFromCharIndex(rtb.SelectionStart) = 0 AndAlso e.KeyData = Keys.Up) _
        OrElse (rtb.GetLineFromCharIndex(rtb.SelectionStart) = rtb.GetLineFromCharIndex(rtb.TextLength) _
        AndAlso e.KeyData = Keys.Down) _
        OrElse (rtb.SelectionStart = rtb.TextLength AndAlso e.KeyData = Keys.Right) _
        OrElse (rtb.SelectionStart = 0 AndAlso _
                (e.KeyData = Keys.Left Or (e.KeyData = Keys.Back And rtb.SelectionLength = 0))) _
            Then

            '.. this eats a sound if any
            e.Handled = True

        End If

        ' Ctrl shortcuts are checked after the boundary test and can also set Handled.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.E, Keys.L, Keys.R
                    e.Handled = True ' Correzione al problema della mancata registrazione dei tasto ctrl assieme ad altri 
                Case Keys.V ' default paste: Paste as simple text
                    ' Pastes only the clipboard's text, replacing the selection. If the clipboard
                    ' holds no text, GetText returns "" and the selection is just deleted.
                    rtb.SelectedText = My.Computer.Clipboard.GetText
                    e.Handled = True
                Case Keys.Z ' Ctrl+Z default: does nothing, so we re-associate the "Undo" command
                    ' Undo can leave the restored text selected, so the selection is collapsed
                    ' afterwards.
                    rtb.Undo()
                    rtb.SelectionLength = 0
                    e.Handled = True ' This DOES avoid the sound, because sets Handled to True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows every field of a KeyEventArgs in a message box, for inspecting keystrokes.
    ''' </summary>
    Private Sub KeyEventArgs_DebugMessage(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim s As String = ""
        s &= "Alt = " & e.Alt.ToString & vbCrLf
        s &= "Control = " & e.Control.ToString & vbCrLf
        s &= "Handled = " & e.Handled.ToString & vbCrLf
        s &= "KeyCode = " & e.KeyCode.ToString & vbCrLf
        s &= "KeyValue = " & e.KeyValue.ToString & vbCrLf
        s &= "KeyData = " & e.KeyData.ToString & vbCrLf
        s &= "Modifiers = " & e.Modifiers.ToString & vbCrLf
        s &= "Shift = " & e.Shift.ToString & vbCrLf
        s &= "SuppressKeyPress = " & e.SuppressKeyPress.ToString & vbCrLf
        MessageBox.Show(s, "KeyEventArgs")
    End Sub


    '=== GET TEXTWITH CRLF AS END OF LINE ================================================
    Friend Function GetTextWithCRLF(ByVal rtb As RichTextBox) As String
        ' Strips every CR and then turns each LF into CRLF, e.g. "a" LF "b" becomes "a" CRLF "b",
        ' so the result has one kind of line break.
        Dim s As String = rtb.Text
        s = s.Replace(vbCr, "")
        s = s.Replace(vbLf, vbCrLf)
        Return s
    End Function

    '=== Context menu for RichTextBoxes ==================================================
    Friend Sub AddContextMenu(ByVal rtb As RichTextBox)
        ' A box that already has a menu keeps it, so repeated calls do not replace it.
        If rtb.ContextMenuStrip Is Nothing Then
            Dim myUndo As New ToolStripMenuItem("Undo")
            Dim myRedo As New ToolStripMenuItem("Redo")
            Dim myCut As New ToolStripMenuItem("Cut")
            Dim myCopy As New ToolStripMenuItem("Copy")
            Dim myPast As New ToolStripMenuItem("Paste")
            Dim myDele As New ToolStripMenuItem("Delete")
            Dim mySelAll As New ToolStripMenuItem("Select All")
            ' Each item keeps its box in Tag, so one set of shared handlers serves every box.
            myUndo.Tag = rtb
            myRedo.Tag = rtb
            myCut.Tag = rtb
            myCopy.Tag = rtb
            myPast.Tag = rtb
            myDele.Tag = rtb
            mySelAll.Tag = rtb
            Dim cms As New ContextMenuStrip()
            cms.ShowImageMargin = False
            cms.Font = New Font("Tahoma", 11)
            rtb.ContextMenuStrip = cms
            ' CMS_Opening reads the box from the strip's Tag, because its sender is the strip, not
            ' an item.
            cms.Tag = rtb

            AddHandler myUndo.Click, AddressOf RTB_Undo
            AddHandler myRedo.Click, AddressOf RTB_Redo
            AddHandler myCut.Click, AddressOf RTB_Cut
            AddHandler myCopy.Click, AddressOf RTB_Copy
            AddHandler myPast.Click, AddressOf RTB_Paste
            AddHandler myDele.Click, AddressOf RTB_Delete
            AddHandler mySelAll.Click, AddressOf RTB_SelectAll
            AddHandler cms.Opening, AddressOf CMS_Opening

            ' This order fixes the indices used in CMS_Opening: Undo 0, Redo 1, Cut 3, Copy 4,
            ' Paste 5, Delete 6, Select All 8, with separators at 2 and 7.
            cms.Items.Add(myUndo)
            cms.Items.Add(myRedo)
            cms.Items.Add(New ToolStripSeparator)
            cms.Items.Add(myCut)
            cms.Items.Add(myCopy)
            cms.Items.Add(myPast)
            cms.Items.Add(myDele)
            cms.Items.Add(New ToolStripSeparator)
            cms.Items.Add(mySelAll)

        End If
    End Sub
    Private Sub RTB_Undo(ByVal sender As Object, ByVal e As EventArgs)
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).Undo()
        ' Undo can leave the restored text selected, so the selection is collapsed, as in the
        ' Ctrl+Z path.
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).SelectionLength = 0
    End Sub
    Private Sub RTB_Redo(ByVal sender As Object, ByVal e As EventArgs)
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).Redo()
    End Sub
    Private Sub RTB_Cut(ByVal sender As Object, ByVal e As EventArgs)
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).Cut()
    End Sub
    Private Sub RTB_Copy(ByVal sender As Object, ByVal e As EventArgs)
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).Copy()
    End Sub
    Private Sub RTB_Paste(ByVal sender As Object, ByVal e As EventArgs)
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).Paste()
    End Sub
    Private Sub RTB_Delete(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing SelectedText deletes the selection as an undoable edit, without touching the
        ' clipboard.
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).SelectedText = ""
    End Sub
    Private Sub RTB_SelectAll(ByVal sender As Object, ByVal e As EventArgs)
        CType(CType(sender, ToolStripMenuItem).Tag, RichTextBox).SelectAll()
    End Sub
    Private Sub CMS_Opening(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender and Tag are converted implicitly. CMS.Tag must hold the RichTextBox set in
        ' AddContextMenu.
        Dim CMS As ContextMenuStrip = sender
        Dim TB As RichTextBox = CMS.Tag
        ' Read-only boxes disable every editing item. Copy needs only a selection, and Select All
        ' is enabled only when some text is not yet selected.
        CMS.Items(0).Enabled = Not (TB.ReadOnly) AndAlso TB.CanUndo
        CMS.Items(1).Enabled = Not (TB.ReadOnly) AndAlso TB.CanRedo
        CMS.Items(3).Enabled = Not (TB.ReadOnly) AndAlso TB.SelectionLength > 0
        CMS.Items(4).Enabled = TB.SelectionLength > 0
        CMS.Items(5).Enabled = Not (TB.ReadOnly) AndAlso Clipboard.ContainsText
        CMS.Items(6).Enabled = Not (TB.ReadOnly) AndAlso TB.SelectionLength > 0
        CMS.Items(8).Enabled = TB.TextLength > 0 AndAlso TB.SelectionLength < TB.TextLength
    End Sub

    '===== Imposta un testo usando la funzione UNDO per permettere il recupero con CTRL-Z
    Friend Sub SetTextUsingUndo(ByVal rtb As RichTextBox, ByVal s As String)
        ' Replacing through SelectAll and SelectedText, rather than setting Text, records the
        ' change as an edit.
        rtb.SelectAll()
        rtb.SelectedText = s
        ' The caret is then put at the start with no selection, and Select gives the box focus.
        rtb.SelectionStart = 0
        rtb.SelectionLength = 0
        rtb.Select()
    End Sub

End Module

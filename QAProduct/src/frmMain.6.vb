Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Xml.Schema
Imports System.IO
Imports SpellCheckTB.SpellCheckBox


Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Picks a zoom tier from the editor's current width, stepping down five percent per band: 895
    ''' or wider gives 100, 852 to 894 gives 95, 809 to 851 gives 90, 774 to 808 gives 85, 728 to
    ''' 773 gives 80, and anything narrower gives 75. For example, a width of 830 fails the first
    ''' two tests, passes the third and sets 90. The bands leave no gaps, so exactly one branch runs
    ''' on every resize.
    ''' </summary>
    Private Sub m_MTern_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_MTern.Resize
        If m_MTern.Size.Width >= 895 Then
            m_MTern.TerSetZoom(100)
        ElseIf m_MTern.Size.Width < 895 And m_MTern.Size.Width >= 852 Then
            m_MTern.TerSetZoom(95)
        ElseIf m_MTern.Size.Width < 852 And m_MTern.Size.Width >= 809 Then
            m_MTern.TerSetZoom(90)
        ElseIf m_MTern.Size.Width < 809 And m_MTern.Size.Width >= 774 Then
            m_MTern.TerSetZoom(85)
        ElseIf m_MTern.Size.Width < 774 And m_MTern.Size.Width >= 728 Then
            m_MTern.TerSetZoom(80)
        ElseIf m_MTern.Size.Width < 728 Then
            m_MTern.TerSetZoom(75)
        End If
        ' The zoom combo shows whatever TerSetZoom(-2) returns with a percent sign appended, so
        ' the displayed value comes from the editor rather than from the tier chosen above.
        ZoomToolStripComboBox.Text = m_MTern.TerSetZoom(-2) & "%"
    End Sub

    ''' <summary>
    ''' Re-evaluates Cut and Copy after a double-click changes the selection. It touches only the
    ''' main menu and toolbar items; the context menu items are refreshed by the UpdateToolbar
    ''' handler.
    ''' </summary>
    Private Sub m_MTern_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_MTern.DoubleClick
        Dim EndCol As Integer
        Dim EndRow As Integer
        Dim StartCol As Integer
        Dim StartRow As Integer
        m_MTern.TerGetSelection(StartRow, StartCol, EndRow, EndCol)
        ' The selection counts as empty only when start and end match on both row and column; any
        ' difference, even one character on the same row, enables Cut and Copy.
        If StartRow = EndRow And StartCol = EndCol Then
            CutToolStripMenuItem.Enabled = False
            CutToolStripButton.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            CopyToolStripButton.Enabled = False
        Else
            CutToolStripMenuItem.Enabled = True
            CutToolStripButton.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            CopyToolStripButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keystrokes pass through untouched while a report is being generated, even in the evaluation
    ''' version.
    ''' </summary>
    Private Sub m_MTern_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_MTern.KeyDown
        If m_IsRepGenInProgress = True Then Exit Sub
        If IsDemoVersion Then
            ' In the evaluation version every key is swallowed, including Ctrl and Shift
            ' combinations, so the document cannot be edited from the keyboard.
            e.SuppressKeyPress = True
            ' Only keys pressed without Ctrl or Shift arm Timer2, whose tick shows the evaluation
            ' notice. Several presses before the tick still lead to one notice, because the tick
            ' disables the timer.
            If Not e.Control And Not e.Shift Then
                Timer2.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tears down the report view and restores the tree, tab and docking layout used for editing.
    ''' Report export is switched off because no report remains open.
    ''' </summary>
    Private Sub CloseReportToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseReportToolStripButton.Click

        ' The find and replace window is disposed here if it still exists; the IsDisposed test
        ' keeps it from being disposed twice.
        If m_FindRepGoToForm IsNot Nothing AndAlso m_FindRepGoToForm.IsDisposed = False Then
            m_FindRepGoToForm.Dispose()
        End If

        ' TmpPanel stays visible while the panels are cleared and rebuilt, and is hidden again
        ' once the docking content is shown.
        TmpPanel.Visible = True
        SampleTestToolStripMenuItem.Enabled = True
        EditTemplateToolStripMenuItem.Enabled = True
        TreeAutoCollapseToolStripMenuItem.Enabled = True
        ShowHideTreeNodesToolStripMenuItem.Enabled = True
        ExportReportToolStripMenuItem.Enabled = False
        ExpRepToolStripButton.Enabled = False

        ' APanel loses all its controls, and NodeID is set to 0 before the tree click handler is
        ' invoked with this button's sender and arguments.
        APanel.Controls.Clear()
        m_TreeNodeInfo.NodeID = 0
        TreeControl1_Click(sender, e)
        SplitContainer2.Panel1Collapsed = False
        TabControlA.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
        m_dockingManager.ShowContent(m_c1)
        TmpPanel.Visible = False

        ' When the report wizard was in progress and the form is still active, the flag is cleared
        ' first and the wizard is launched again. Clearing it before the call means a later close
        ' does not relaunch the wizard unless the flag is set again.
        If m_IsGenRepWizInProgress = True And m_IsFormDeactivated = False Then
            m_IsGenRepWizInProgress = False
            GenerateReportToolStripMenuItem_Click(sender, e)
        End If

    End Sub


    ''' <summary>
    ''' Applies the chosen paragraph style only when it differs, ignoring case, from
    ''' m_TernInst.CurStyleItem. If that current style is empty nothing is applied, and picking the
    ''' current style again does nothing.
    ''' </summary>
    Private Sub StyleToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles StyleToolStripComboBox.DropDownClosed
        Try

            If StyleToolStripComboBox.SelectedItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_TernInst.CurStyleItem) _
            AndAlso m_TernInst.CurStyleItem.ToUpper <> StyleToolStripComboBox.SelectedItem.ToString.ToUpper Then
                ' TerGetStyleId turns the style name into an ID, and that ID is what gets applied
                ' as the paragraph style.
                m_MTern.TerSelectParaStyle(m_MTern.TerGetStyleId(StyleToolStripComboBox.SelectedItem.ToString), True)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StyleToolStripComboBox_DropDownClosed", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Applies the picked typeface when the drop-down closes. Closing without a selection skips the
    ''' change but still returns focus to the editor.
    ''' </summary>
    Private Sub FontToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FontToolStripComboBox.DropDownClosed
        Try

            If FontToolStripComboBox.SelectedItem IsNot Nothing Then
                m_MTern.SetTerFont(FontToolStripComboBox.SelectedItem.ToString, True)
            End If

            ' set the focus on the editor window
            m_MTern.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripComboBox_DropDownClosed", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Works with the TextUpdate handler through DoFontComboBoxTextUpdate, FontExists and
    ''' PrevFontComboSelIndex to give the font box type-ahead completion.
    ''' </summary>
    Private Sub FontToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FontToolStripComboBox.KeyDown

        Try

            ' Backspace turns completion off, so the TextUpdate handler does not immediately fill
            ' the deleted characters back in.
            If e.KeyCode = Keys.Back Then
                DoFontComboBoxTextUpdate = False
                Exit Sub
            End If

            ' On Enter the highlighted completion is collapsed. If the typed text matched no font
            ' and is not blank, a notice is shown, and in every case the box goes back to the last
            ' font that matched.
            If e.KeyCode = Keys.Enter Then
                FontToolStripComboBox.SelectionLength = 0
                If Not FontExists AndAlso Not String.IsNullOrEmpty(Trim(FontToolStripComboBox.Text)) Then
                    MessageBox.Show("The font '" & FontToolStripComboBox.Text & "' is not available on your system.", MDIParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                ' PrevFontComboSelIndex holds the index of the last prefix match, so an unmatched
                ' entry never stays in the box.
                FontToolStripComboBox.SelectedIndex = PrevFontComboSelIndex
                ' set the focus on the editor window
                m_MTern.Focus()
            Else
                ' Any other key turns completion back on for the next text change.
                DoFontComboBoxTextUpdate = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripComboBox_KeyDown", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Finds the first list item whose name starts with the trimmed text, ignoring case, then
    ''' selects it, applies it to the editor and highlights the part the user has not typed.
    ''' </summary>
    Private Sub FontToolStripComboBox_TextUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FontToolStripComboBox.TextUpdate
        Try

            If DoFontComboBoxTextUpdate Then
                Dim str As String = Trim(FontToolStripComboBox.Text)
                Dim strLen As Integer = str.Length

                Dim indx As Integer
                FontExists = False
                ' When nothing matches, the loop runs to the end and leaves indx equal to
                ' Items.Count, which the following test uses to skip selection. An empty string
                ' matches the first item, since every name starts with it.
                For indx = 0 To FontToolStripComboBox.Items.Count - 1
                    If FontToolStripComboBox.Items.Item(indx).ToString.StartsWith(str, StringComparison.OrdinalIgnoreCase) Then
                        FontExists = True
                        Exit For
                    End If
                Next
                If indx < FontToolStripComboBox.Items.Count Then
                    FontToolStripComboBox.SelectedIndex = -1    'this appears to have fixed a weird bug in .NET
                    FontToolStripComboBox.SelectedIndex = indx
                    PrevFontComboSelIndex = FontToolStripComboBox.SelectedIndex
                    m_MTern.SetTerFont(FontToolStripComboBox.SelectedItem.ToString, True)
                    ' For example, typing "ari" with "Arial" first in the list selects Arial and
                    ' highlights the two characters from index 3, so the next keystroke overwrites
                    ' "al".
                    FontToolStripComboBox.Select(strLen, FontToolStripComboBox.Text.Length - strLen)
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripComboBox_TextUpdate", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Applies the picked point size. CInt converts the item, and a value it cannot convert raises
    ''' an exception that the Catch reports.
    ''' </summary>
    Private Sub SizeToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SizeToolStripComboBox.DropDownClosed
        Try

            If SizeToolStripComboBox.SelectedItem IsNot Nothing Then
                m_MTern.SetTerPointSize(CInt(SizeToolStripComboBox.SelectedItem), True)
            End If

            ' set the focus on the editor window
            m_MTern.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SizeToolStripComboBox_DropDownClosed", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' On Enter a typed size is applied only if the trimmed text is numeric. CInt rounds fractions
    ''' to the nearest whole number, with halves going to the even number, so 10.5 becomes 10 and
    ''' 11.5 becomes 12.
    ''' </summary>
    Private Sub SizeToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SizeToolStripComboBox.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then
                If IsNumeric(Trim(SizeToolStripComboBox.Text)) Then
                    m_MTern.SetTerPointSize(CInt(Trim(SizeToolStripComboBox.Text)), True)
                Else
                    ' An invalid entry leaves the text in the box and the editor's size unchanged.
                    MessageBox.Show("This is not a valid number.", MDIParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                ' set the focus on the editor window
                m_MTern.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SizeToolStripComboBox_KeyDown", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The button's current check state decides whether the character style is turned on or off,
    ''' and the button is then flipped to match. Italic and Underline below follow the same pattern
    ''' with their own style values.
    ''' </summary>
    Private Sub BoldToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoldToolStripButton.Click
        If BoldToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerCharStyle(2, True, True)
            BoldToolStripButton.CheckState = CheckState.Checked
        Else
            m_MTern.SetTerCharStyle(2, False, True)
            BoldToolStripButton.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub ItalicToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItalicToolStripButton.Click
        If ItalicToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerCharStyle(4, True, True)
            ItalicToolStripButton.CheckState = CheckState.Checked
        Else
            m_MTern.SetTerCharStyle(4, False, True)
            ItalicToolStripButton.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub UnderlineToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnderlineToolStripButton.Click
        If UnderlineToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerCharStyle(1, True, True)
            UnderlineToolStripButton.CheckState = CheckState.Checked
        Else
            m_MTern.SetTerCharStyle(1, False, True)
            UnderlineToolStripButton.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Left, Center, Right and Justify act as a radio group: applying one unchecks the other three,
    ''' so exactly one stays checked.
    ''' </summary>
    Private Sub LeftToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftToolStripButton.Click
        If LeftToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerParaFmt(1024, True, True)
            LeftToolStripButton.CheckState = CheckState.Checked
            CenterToolStripButton.CheckState = CheckState.Unchecked
            RightToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Clicking Left while it is already checked switches the paragraph to justified rather
            ' than leaving no alignment checked.
            JustifyToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub CenterToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CenterToolStripButton.Click
        If CenterToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerParaFmt(1, True, True)
            LeftToolStripButton.CheckState = CheckState.Unchecked
            CenterToolStripButton.CheckState = CheckState.Checked
            RightToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Clicking Center while it is checked falls back to left alignment through the Left
            ' handler, which sees Left unchecked and applies it. Right and Justify fall back the
            ' same way.
            LeftToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub RightToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightToolStripButton.Click
        If RightToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerParaFmt(2, True, True)
            LeftToolStripButton.CheckState = CheckState.Unchecked
            CenterToolStripButton.CheckState = CheckState.Unchecked
            RightToolStripButton.CheckState = CheckState.Checked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            LeftToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub JustifyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles JustifyToolStripButton.Click
        If JustifyToolStripButton.CheckState = CheckState.Unchecked Then
            m_MTern.SetTerParaFmt(2048, True, True)
            LeftToolStripButton.CheckState = CheckState.Unchecked
            CenterToolStripButton.CheckState = CheckState.Unchecked
            RightToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Checked
        Else
            LeftToolStripButton_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Both indent buttons call ParaLeftIndent and differ only in the first argument.
    ''' </summary>
    Private Sub DecIndentToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DecIndentToolStripButton.Click
        m_MTern.ParaLeftIndent(False, True)
    End Sub

    Private Sub IncIndentToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IncIndentToolStripButton.Click
        m_MTern.ParaLeftIndent(True, True)
    End Sub

    ''' <summary>
    ''' Strips one trailing percent sign before converting, so an item of "75%" becomes 75. An item
    ''' that is still not a number after stripping raises an exception that the Catch reports.
    ''' </summary>
    Private Sub ZoomToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomToolStripComboBox.DropDownClosed
        Try

            If ZoomToolStripComboBox.SelectedItem IsNot Nothing Then
                Dim str As String = CStr(ZoomToolStripComboBox.SelectedItem)
                If str.EndsWith("%") Then str = str.Substring(0, str.Length - 1)
                m_MTern.TerSetZoom(CInt(str))
            End If

            ' set the focus on the editor window
            m_MTern.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ZoomToolStripComboBox_DropDownClosed", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' On Enter the typed zoom is trimmed and one trailing percent sign is removed. A numeric value
    ''' is written back in normalized form before it is applied, so " 120 " and "120%" both become
    ''' "120%".
    ''' </summary>
    Private Sub ZoomToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoomToolStripComboBox.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then
                Dim str As String = Trim(ZoomToolStripComboBox.Text)
                If str.EndsWith("%") Then str = str.Substring(0, str.Length - 1)
                If IsNumeric(str) Then
                    ZoomToolStripComboBox.Text = str & "%"
                    m_MTern.TerSetZoom(CInt(str))
                Else
                    MessageBox.Show("This is not a valid zoom rate.", MDIParentForm.ProdTitle, _
                     MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' A rejected entry clears the box rather than leaving invalid text shown.
                    ZoomToolStripComboBox.Text = String.Empty
                End If
                ' set the focus on the editor window
                m_MTern.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ZoomToolStripComboBox_KeyDown", _
             MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' With no Handles clause, this handler runs only when attached with AddHandler. It keeps
    ''' m_QTern filling QPanel, inset by m_LabelQMargin on every side: a margin of 5 on a 400 by 300
    ''' panel gives bounds at 5,5 sized 390 by 290. Nothing is resized while QPanel is empty.
    ''' </summary>
    Private Sub QuestionPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        If QPanel.Controls.Count > 0 Then
            m_QTern.Bounds = New Rectangle(m_LabelQMargin, m_LabelQMargin, QPanel.Width - (m_LabelQMargin * 2), QPanel.Height - (m_LabelQMargin * 2))
        End If
    End Sub

    ''' <summary>
    ''' In the evaluation version, text drag-and-drop is refused by setting the ByRef effects to
    ''' None. Unlike key presses, this does not show the evaluation notice, and nothing is blocked
    ''' during report generation.
    ''' </summary>
    Private Sub m_MTern_TextDrag(ByVal Sender As Object, ByRef effects As System.Windows.Forms.DragDropEffects) Handles m_MTern.TextDrag
        If m_IsRepGenInProgress = True Then Exit Sub
        If IsDemoVersion Then
            effects = System.Windows.Forms.DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' A right-click opens the editor's context menu. In the evaluation version it only arms Timer2
    ''' for the evaluation notice and shows no menu.
    ''' </summary>
    Private Sub m_MTern_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_MTern.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim row As Integer
            Dim ParentCurRow As Integer
            Dim startRow As Integer
            Dim Startcol As Integer
            Dim EndCol As Integer
            Dim EndRow As Integer
            Dim xMargin As Integer
            Dim yMargin As Integer
            Dim TextInd As Integer
            Dim LeftInd As Integer
            Dim RightInd As Integer
            Dim xCellReg As Integer
            Dim NewStyleFlags As Integer
            Dim AutoHyphenate As Integer
            Dim StyleType As Integer
            Dim p4 As Color = Nothing
            Dim StartCurCol As Integer
            Dim StartCurRow As Integer
            Dim EndCurCol As Integer
            Dim EndCurRow As Integer
            Dim Row1 As Integer
            Dim Col1 As Integer
            Dim Flags As Integer = 0
            Dim StylePrefix As String = String.Empty
            If IsDemoVersion Then
                Timer2.Enabled = True
            Else
                ' GetTerCursorPos writes the caret into Row and Flags, and Flags is then used as
                ' the caret's column. Each TerTextPosToPix call in mode 2 writes two outputs: for
                ' the caret they go to Row1 then Col1, in the same order as StartCurCol then
                ' StartCurRow for the selection start.
                m_MTern.TerGetSelection(StartRow, Startcol, EndRow, EndCol)
                m_MTern.GetTerCursorPos(Row, Flags)
                m_MTern.TerTextPosToPix(2, StartRow, Startcol, StartCurCol, StartCurRow)
                m_MTern.TerTextPosToPix(2, EndRow, EndCol, EndCurCol, EndCurRow)
                m_MTern.TerTextPosToPix(2, Row, Flags, Row1, Col1)

                ' Reads paragraph info at the caret row. NewStyleFlags is needed below for the
                ' style lookup, and the spacing values land in the form's m_Space fields.
                m_MTern.TerGetParaInfo4(Row, False, ParentCurRow, TextInd, LeftInd, RightInd, NewStyleFlags, xCellReg, AutoHyphenate, xMargin, m_SpaceBefore, m_SpaceAfter, m_SpaceBetween, m_TernInst.flags, yMargin, p4, m_LineSpacing)

                ' Only a non-empty selection is tested. Its endpoints are first ordered so the
                ' start comes first: by the second output, or by the first output when the second
                ' outputs are equal.
                If (StartCurCol <> EndCurCol) Or (StartCurRow <> EndCurRow) Then
                    If StartCurRow > EndCurRow Then
                        m_TernInst.SwapCoordinates(StartCurCol, StartCurRow, EndCurCol, EndCurRow)
                    ElseIf StartCurRow = EndCurRow And StartCurCol > EndCurCol Then
                        m_TernInst.SwapCoordinates(StartCurCol, StartCurRow, EndCurCol, EndCurRow)
                    End If

                    ' Col1 is compared against the selection's second outputs and Row1 against its
                    ' first. The selection is cleared when the click lies before its start or
                    ' after its end, and kept only when the click falls inside it.
                    If Col1 < StartCurRow Or Col1 > EndCurRow Then
                        m_MTern.DeselectTerText(True)
                    ElseIf (Col1 = StartCurRow) And (Col1 = EndCurRow) Then
                        If (Row1 < StartCurCol) Or (Row1 > EndCurCol) Then
                            m_MTern.DeselectTerText(True)
                        End If
                    ElseIf Col1 = StartCurRow Then
                        If Row1 < StartCurCol Then
                            m_MTern.DeselectTerText(True)
                        End If
                    ElseIf (Col1 = EndCurRow) And (Row1 > EndCurCol) Then
                        m_MTern.DeselectTerText(True)
                    End If
                End If

                m_MTern.TerGetStyleInfo(NewStyleFlags, StylePrefix, StyleType)

                ' The prefix must start with TOC in any case, be longer than four characters and
                ' have a numeric fifth character. "TOC 1" shows Update Field, while "TOC1" has
                ' only four characters and hides it.
                If StylePrefix.ToUpper.StartsWith("TOC") AndAlso StylePrefix.Length > 4 AndAlso IsNumeric(StylePrefix.Substring(4, 1)) Then
                    ToolStripSeparator23.Visible = True
                    UpdateFieldToolStripMenuItem.Visible = True
                Else
                    ToolStripSeparator23.Visible = False
                    UpdateFieldToolStripMenuItem.Visible = False
                End If

                ' The menu opens at the click position, relative to the editor.
                MTernContextMenuStrip.Show(m_MTern, e.Location.X, e.Location.Y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' In the evaluation version, editor commands of type 1 with IDs 763 and 606 are cancelled with
    ''' TerIgnoreCommand and the evaluation notice is queued. All other commands run normally, and
    ''' nothing is blocked during report generation.
    ''' </summary>
    Private Sub m_MTern_Preprocess(ByVal Sender As Object, ByVal ActionType As Integer, ByVal ActionId As Integer) Handles m_MTern.Preprocess
        If m_IsRepGenInProgress = True Then Exit Sub
        If IsDemoVersion Then
            If ActionType = 1 And ActionId = 763 Then
                m_MTern.TerIgnoreCommand()
                Timer2.Enabled = True
            ElseIf ActionType = 1 And ActionId = 606 Then
                m_MTern.TerIgnoreCommand()
                Timer2.Enabled = True
            End If
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' The timer is disabled first so that each arming produces one notice. The modal dialog
        ' below keeps processing messages, so a timer left running would open more notices on top
        ' of it.
        Timer2.Enabled = False

        Dim EvalMsgBox As frmEvalMsgBox = New frmEvalMsgBox
        ' The notice is given this form's MDI parent.
        EvalMsgBox.MDIParent1Form = Me.MdiParent
        EvalMsgBox.ShowDialog()
        EvalMsgBox = Nothing

    End Sub

    ''' <summary>
    ''' Runs whenever the editor asks for a toolbar refresh. It pulls the current selection,
    ''' clipboard, cursor, font and paragraph state into the menus, toolbar and m_TernInst.
    ''' </summary>
    Private Sub m_MTern_UpdateToolbar(ByVal Sender As Object) Handles m_MTern.UpdateToolbar
        Dim xMargin As Integer
        Dim yMargin As Integer
        Dim TextInd As Integer
        Dim LeftInd As Integer
        Dim RightInd As Integer
        Dim xCellReg As Integer
        Dim NewStyleFlags As Integer
        Dim AutoHyphenate As Integer
        Dim p4 As Color = Nothing
        Dim StartRow, Startcol, EndRow, EndCol As Integer
        Dim Flags As Integer = 0
        Dim ParentCurRow As Integer
        Dim IsBullet As Boolean
        Dim BulletFontId As Integer
        Dim LeftOffset, AreaOffset As Integer
        Dim TabOffset As Integer
        Dim LineStart, LineEnd, FirstLineIndent, LineAlign, LineSpaceFlag As Integer
        Dim CurCastId As Integer
        Dim StartCol1 As Integer
        Dim StartRow1 As Integer
        Dim EndCol1 As Integer
        Dim EndRow1 As Integer
        Dim Row1 As Integer
        Dim Col1 As Integer
        Dim Irow As Integer


        m_MTern.TerGetSelection(StartRow, Startcol, EndRow, EndCol)
        ' An empty selection, where start equals end, disables Cut and Copy in all three places:
        ' main menu, toolbar and context menu.
        If StartRow = EndRow And Startcol = EndCol Then

            CutToolStripMenuItem.Enabled = False
            CutToolStripButton.Enabled = False
            CutContextMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            CopyToolStripButton.Enabled = False
            CopyContextMenuItem.Enabled = False
        Else
            CutToolStripMenuItem.Enabled = True
            CutToolStripButton.Enabled = True
            CutContextMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            CopyToolStripButton.Enabled = True
            CopyContextMenuItem.Enabled = True
        End If
        ' if clipboard contains text or a bitmap, then enable the PasteToolStripMenuItem and PasteToolStripButton
        If (Clipboard.ContainsText() = False And Clipboard.ContainsImage() = False) Then
            PasteToolStripMenuItem.Enabled = False
            PasteToolStripButton.Enabled = False
            PasteContextMenuItem.Enabled = False
        Else
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripButton.Enabled = True
            PasteContextMenuItem.Enabled = True
        End If

        m_MTern.GetTerCursorPos(Irow, Flags)
        m_MTern.TerTextPosToPix(2, StartRow, Startcol, StartCol1, StartRow1)
        m_MTern.TerTextPosToPix(2, EndRow, EndCol, EndCol1, EndRow1)
        m_MTern.TerTextPosToPix(2, Irow, Flags, Row1, Col1)

        ' While the find and replace window is open, its StartPos follows the caret as an absolute
        ' position that TerRowColToAbs computes from the cursor row and column.
        If m_FindRepGoToForm IsNot Nothing AndAlso m_FindRepGoToForm.Visible Then
            m_FindRepGoToForm.StartPos = m_MTern.TerRowColToAbs(Irow, Flags)
        End If

        ' GetFontInfo writes typeface, size and style directly into m_TernInst fields, and
        ' TerGetParaInfo4 writes paragraph flags into m_TernInst.flags. All of these are filled
        ' before the m_TernInst Update calls at the end run.
        CurFontID = m_MTern.TerGetEffectiveFont
        m_MTern.GetFontInfo(CurFontID, m_TernInst.TypeFace, m_TernInst.FontSize, m_TernInst.FontStyle)
        m_MTern.TerGetTextColor(CurFontID, m_TextColor, m_TextBkColor)
        m_MTern.TerGetParaInfo4(Irow, False, ParentCurRow, TextInd, LeftInd, RightInd, NewStyleFlags, xCellReg, AutoHyphenate, xMargin, m_SpaceBefore, m_SpaceAfter, m_SpaceBetween, m_TernInst.flags, yMargin, p4, m_LineSpacing)

        ' TerGetLineInfo reuses Startcol and EndCol as outputs and overwrites the selection
        ' values, so any use of the selection must stay above this call. Its CurCastId output
        ' feeds TerGetBulletInfo on the next line, so the two calls must keep this order.
        m_MTern.TerGetLineInfo(Irow, CurCastId, LineSpaceFlag, LineStart, LineEnd, Startcol, EndCol, LineAlign, FirstLineIndent)
        m_MTern.TerGetBulletInfo(1, CurCastId, IsBullet, BulletFontId, LeftOffset, TabOffset, AreaOffset)

        ' The combo boxes and buttons are refreshed last, after every value above has been read.
        m_TernInst.UpdateStyleComboBox(NewStyleFlags)
        m_TernInst.UpdateFontComboBox()
        m_TernInst.UpdateSizeComboBox()
        m_TernInst.UpdateFontStyleButtons()
        m_TernInst.UpdateParaAlignmentButtons()
        m_TernInst.UpdateNumBulletButtons(BulletFontId, TabOffset, IsBullet)

    End Sub

    ''' <summary>
    ''' Switches menu items between the two tab pages. Page 0 enables Cut and Copy, shows Alignment,
    ''' Cells and All Format, disables Find and Replace, and hides Insert, Paragraph, Bullets,
    ''' Numbering and SpellCheck2. Any page index other than 0 or 1 changes nothing.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        If TabControl1.SelectedIndex = 0 Then
            CutToolStripMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            FindToolStripMenuItem.Enabled = False
            ReplaceToolStripMenuItem.Enabled = False
            InsertToolStripMenuItem.Visible = False
            FontToolStripMenuItem.Enabled = True
            AlignmentToolStripMenuItem.Visible = True
            CellsToolStripMenuItem.Visible = True
            AllFormatToolStripMenuItem.Visible = True
            ParagraphToolStripMenuItem.Visible = False
            BulletsToolStripMenuItem.Visible = False
            NumberingToolStripMenuItem.Visible = False
            SpellCheck2ToolStripMenuItem.Visible = False
        ElseIf TabControl1.SelectedIndex = 1 Then
            FindToolStripMenuItem.Enabled = True
            ReplaceToolStripMenuItem.Enabled = True
            InsertToolStripMenuItem.Visible = True
            FontToolStripMenuItem.Enabled = True
            AlignmentToolStripMenuItem.Visible = False
            CellsToolStripMenuItem.Visible = False
            AllFormatToolStripMenuItem.Visible = False
            ParagraphToolStripMenuItem.Visible = True
            BulletsToolStripMenuItem.Visible = True
            NumberingToolStripMenuItem.Visible = True
            SpellCheck2ToolStripMenuItem.Visible = True
        End If
        ' Merged into the shell's menu bar, the item is laid out there (Mono lays out only its owner, the hidden MenuStrip1).
        If InsertToolStripMenuItem.GetCurrentParent() IsNot Nothing Then InsertToolStripMenuItem.GetCurrentParent().PerformLayout()
    End Sub

#Region "Add File Menus Items "

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share this handler. The event argument 0 is what tells
    ''' New apart from Open, which raises 1.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, NewToolStripMenuItem.Click

        RaiseEvent LaunchOpenNewForm(0)

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click

        RaiseEvent LaunchOpenNewForm(1)

    End Sub

#End Region


End Class

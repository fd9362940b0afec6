Imports System
Imports System.Windows.Forms
Imports SpreadsheetGear
Imports System.IO
Imports Microsoft.Office.Interop
Imports SpellTime


''' <summary>
''' The three write-only properties must all be set before the dialog is shown. The Load handler
''' reads the parent form's title and the workbook view at once, so a missing setter ends in a null
''' reference.
''' </summary>
Public Class frmOptions

    Private m_WorkbookView1 As SpreadsheetGear.Windows.Forms.WorkbookView
    Private m_WorkSheetInst As clsWorkSheet
    Private m_pForm As frmMain
    Private m_MDIParent1Form As MDIParent1
    Private m_SaveFailed As Boolean

#Region "Property"

    Public WriteOnly Property pForm() As QAProduct.frmMain
        Set(ByVal value As QAProduct.frmMain)
            m_pForm = value
            ' The main form's MdiParent is kept as MDIParent1 because its ProdTitle captions the
            ' dialog and every message box. The parent must be an MDIParent1, or this conversion
            ' fails.
            m_MDIParent1Form = m_pForm.MdiParent
        End Set
    End Property

    Public WriteOnly Property WorkbookView1() As SpreadsheetGear.Windows.Forms.WorkbookView
        Set(ByVal value As SpreadsheetGear.Windows.Forms.WorkbookView)
            m_WorkbookView1 = value
        End Set
    End Property

    Public WriteOnly Property WorkSheetInst() As QAProduct.clsWorkSheet
        Set(ByVal value As QAProduct.clsWorkSheet)
            m_WorkSheetInst = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The checks run top to bottom and stop at the first failure, showing a message and leaving
    ''' the dialog open. Text fields are tested only for emptiness and IsNumeric, so any numeric
    ''' text passes, such as 13 for the month.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        If (Trim(StartYearTextBox.Text) = String.Empty) Then
            MessageBox.Show("Please type the Starting Year for budget forecast.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Not (IsNumeric(Trim(StartYearTextBox.Text))) Then
            MessageBox.Show("Starting Year for budget forecast should be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If (Trim(StartMonthTextBox.Text) = String.Empty) Then
            MessageBox.Show("Please type the Starting Month.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Not (IsNumeric(Trim(StartMonthTextBox.Text))) Then
            MessageBox.Show("Starting Month should be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If (Trim(GSTConFactorTextBox.Text) = String.Empty) Then
            MessageBox.Show("Please enter GST Conversion Factor.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Not (IsNumeric(Trim(GSTConFactorTextBox.Text))) Then
            MessageBox.Show("GST Conversion Factor should be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If (Trim(PercentageGSTTextBox.Text) = String.Empty) Then
            MessageBox.Show("Please enter % of sales GST Exempt.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Not (IsNumeric(Trim(PercentageGSTTextBox.Text))) Then
            MessageBox.Show("% of sales GST Exempt should be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' SelectedIndex is -1 when nothing is chosen. Both lists are DropDownList, so only the two
        ' items added at load can be picked.
        If Not (PeriodComboBox.SelectedIndex >= 0) Then
            MessageBox.Show("Please select between Monthly and Quarterly.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Not (MethodComboBox.SelectedIndex >= 0) Then
            MessageBox.Show("Please select between Cash Basis and Invoice Basis.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The save handles its own errors; the dialog stays open when the save failed.
        m_SaveFailed = False
        Call SaveConDetailsToOptions()
        If m_SaveFailed Then Exit Sub

        Me.Close()
    End Sub

    ''' <summary>
    ''' Everything is written while the workbook view's lock is held. Each scalar cell is written
    ''' only when it is unlocked, so a locked cell quietly keeps its old value.
    ''' </summary>
    Private Sub SaveConDetailsToOptions()

        m_WorkbookView1.GetLock()

        Try

            ' If there is no sheet named Options, this throws and control goes to the Catch, so
            ' nothing is saved.
            With m_WorkbookView1.ActiveWorkbook.Worksheets("Options")

                If Not (.Range("D7").Locked) Then
                    .Range("D7").Value = Trim(StartYearTextBox.Text)
                End If

                If Not (.Range("D8").Locked) Then
                    .Range("D8").Value = Trim(StartMonthTextBox.Text)
                End If

                If Not (.Cells("G18").Locked) Then
                    .Cells("G18").Value = Trim(GSTConFactorTextBox.Text)
                End If

                If Not (.Range("G19").Locked) Then
                    ' The percentage is stored as a fraction, so 12.5 in the box becomes 0.125 in
                    ' G19.
                    .Range("G19").Value = CDbl(Trim(PercentageGSTTextBox.Text)) / 100
                End If

                ' The period is kept as a pair of flag cells. Monthly puts "y" in G21 and clears
                ' G22, and Quarterly does the reverse. These cells are written without the locked
                ' check.
                If PeriodComboBox.SelectedIndex = 0 Then
                    .Range("G21").Value = "y"
                    .Range("G22").Value = Nothing
                ElseIf PeriodComboBox.SelectedIndex = 1 Then
                    .Range("G21").Value = Nothing
                    .Range("G22").Value = "y"
                End If

                ' The basis uses the same scheme: index 0 (Cash Basis) flags G24 and index 1
                ' (Invoice Basis) flags G25.
                If MethodComboBox.SelectedIndex = 0 Then
                    .Range("G24").Value = "y"
                    .Range("G25").Value = Nothing
                ElseIf MethodComboBox.SelectedIndex = 1 Then
                    .Range("G24").Value = Nothing
                    .Range("G25").Value = "y"
                End If


            End With

            ' The file is saved only after every cell write succeeds. If a write or the save
            ' fails, the modified flag on the main form is left unchanged.
            m_WorkSheetInst.SaveSpreadSheetFile()

            ' Set the flag that file has been modified as False
            If m_WorkSheetInst.LastSaveSucceeded Then m_pForm.IsWorkbookModified = False

        Catch ex As Exception
            m_SaveFailed = True
            MessageBox.Show(ex.Message, "Error in SaveConDetailsToOptions", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The Finally releases the lock on every path, so each GetLock is paired with a
            ' ReleaseLock.
            m_WorkbookView1.ReleaseLock()
        End Try

    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = m_MDIParent1Form.ProdTitle
        ' The title is set first, then the boxes are filled from the sheet before the dialog
        ' appears.
        LoadDetailsFromOptions()
    End Sub

    ''' <summary>
    ''' Cell values are converted to String as they are assigned. An empty cell gives Nothing, so
    ''' that box keeps its designer default.
    ''' </summary>
    Private Sub LoadDetailsFromOptions()
        Dim retValue As String

        m_WorkbookView1.GetLock()

        Try

            With m_WorkbookView1.ActiveWorkbook.Worksheets("Options")

                retValue = .Range("D7").Value
                If retValue IsNot Nothing Then StartYearTextBox.Text = retValue
                retValue = .Range("D8").Value
                If retValue IsNot Nothing Then StartMonthTextBox.Text = retValue
                retValue = .Cells("G18").Value
                If retValue IsNot Nothing Then GSTConFactorTextBox.Text = retValue
                retValue = .Range("G19").Value
                ' This reverses the division done on save: a stored 0.125 shows as 12.5.
                If retValue IsNot Nothing Then PercentageGSTTextBox.Text = CDbl(retValue) * 100

                ' The items are cleared and added again on each load so they never duplicate.
                ' Their order must match the index-to-cell mapping used when saving.
                PeriodComboBox.Items.Clear()
                PeriodComboBox.Items.Add("Monthly")
                PeriodComboBox.Items.Add("Quarterly")

                retValue = .Range("G21").Value
                If retValue IsNot Nothing Then
                    ' ToUpper makes the flag test case-insensitive, so "y" and "Y" both match. If
                    ' G21 and G22 are both flagged, the later check wins and Quarterly is
                    ' selected; if neither is, the list stays unselected.
                    If retValue.ToUpper = "Y" Then PeriodComboBox.SelectedIndex = 0
                End If

                retValue = .Range("G22").Value
                If retValue IsNot Nothing Then
                    If retValue.ToUpper = "Y" Then PeriodComboBox.SelectedIndex = 1
                End If

                MethodComboBox.Items.Clear()
                MethodComboBox.Items.Add("Cash Basis")
                MethodComboBox.Items.Add("Invoice Basis")

                retValue = .Range("G24").Value
                If retValue IsNot Nothing Then
                    ' The same rule applies here: if both G24 and G25 hold a flag, Invoice Basis
                    ' ends up selected.
                    If retValue.ToUpper = "Y" Then MethodComboBox.SelectedIndex = 0
                End If

                retValue = .Range("G25").Value
                If retValue IsNot Nothing Then
                    If retValue.ToUpper = "Y" Then MethodComboBox.SelectedIndex = 1
                End If

            End With

        Catch ex As Exception
            ' A read error is reported and the rest of the cells are skipped, so the dialog opens
            ' partly filled.
            MessageBox.Show(ex.Message, "Error in LoadDetailsFromOptions", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView1.ReleaseLock()
        End Try

    End Sub

End Class

Option Strict On

Imports SpreadsheetGear

''' <summary>
''' Modal dialog that reads page margins and orientation from the main form's text editor or active
''' worksheet on Load and writes them back on OK. The caller must set MainForm, and IsSpreadSheet if
''' needed, before showing it, because Load reads m_MainForm.MTern before it checks the mode.
''' </summary>
Public Class frmPageSetup
    ''' <summary>
    ''' Assigned only through the MainForm property and used for the editor (MTern) and the workbook
    ''' view (WorkbookView1).
    ''' </summary>
    Dim m_MainForm As frmMain
    ''' <summary>
    ''' Section count returned by TerGetMarginEx at load; it stays 0 in spreadsheet mode. It decides
    ''' which Apply-to items are listed and how btnOk reads the selected index, so both places must
    ''' agree.
    ''' </summary>
    Dim m_TotalSects As Integer
    Dim m_CurLine As Integer
    Dim m_CurCol As Integer
    ''' <summary>
    ''' Divisor between editor units and the displayed unit: 567 per centimetre or 1440 per inch,
    ''' i.e. twips; for example 1134 shows as 2.00 cm.
    ''' </summary>
    Dim m_MFactor As Integer        'converstion factor for inches to centimeters
    Dim _HideMargins As Boolean
    Dim _HidePreview As Boolean = False
    ''' <summary>
    ''' Selects the SpreadsheetGear path in both Load and btnOk; it defaults to the text-editor
    ''' path.
    ''' </summary>
    Dim _isSpreadSheet As Boolean = False
    Private Sub frmPageSetup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim ZTerFields As SubSystems.TE.tc.StrTerField
            Dim ZSect As Integer
            Dim ZLeftM As Integer
            Dim ZRightM As Integer
            Dim ZTopM As Integer
            Dim ZBottomM As Integer
            Dim ZPage As Integer
            Dim ZHdrFtrLDist As Integer

            Me.Text = "Page Setup"
            PortraitButtonWithStyle.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Standalone
            PortraitButtonWithStyle.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003
            LandscapeButtonWithStyle.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Standalone
            LandscapeButtonWithStyle.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003

            Dim zTern As SubSystems.TE.tc = m_MainForm.MTern
            'Get current document information.
            zTern.GetTerFields(ZTerFields)
            m_CurLine = ZTerFields.CurLine
            m_CurCol = ZTerFields.CurCol
            'Get sect...
            ZPage = zTern.TerPageFromLine(m_CurLine)

            ' Text-editor mode; margins are shown in centimetres.
            If _isSpreadSheet = False Then
                ' The factor is fixed here, so the unit label appended below is always "(cm)".
                m_MFactor = 567
                If m_MFactor = 567 Then
                    GroupBox1.Text = GroupBox1.Text & " (cm)"

                ElseIf m_MFactor = 1440 Then
                    GroupBox1.Text = GroupBox1.Text & " (inch)"
                End If

                'Get section margin info.
                m_TotalSects = zTern.TerGetMarginEx(-2, ZLeftM, ZRightM, ZTopM, ZSect, ZBottomM, ZHdrFtrLDist)
                ' The -2 call above returns the current section's margins in editor units plus the
                ' total section count. Dividing by m_MFactor gives centimetres. A value above the
                ' NumericUpDown's default Maximum of 100 throws, and the outer Catch reports it.
                TopMNumericUpDown.Value = CDec(ZTopM / m_MFactor)
                BottomMNumericUpDown.Value = CDec(ZSect / m_MFactor)
                LeftMNumericUpDown.Value = CDec(ZLeftM / m_MFactor)
                RightMNumericUpDown.Value = CDec(ZRightM / m_MFactor)

                'Set orientation.
                PortraitButtonWithStyle.Pushed = zTern.TerGetPageOrient(ZPage)
                ' The two buttons are kept mutually exclusive; TerGetPageOrient returning True is
                ' read as portrait.
                LandscapeButtonWithStyle.Pushed = Not zTern.TerGetPageOrient(ZPage)

                'Show preview for current selection.
                PortraitPictureBox.Visible = PortraitButtonWithStyle.Pushed
                ' The preview picture follows whichever button is pushed; the click handlers
                ' repeat this pairing.
                LandscapePictureBox.Visible = LandscapeButtonWithStyle.Pushed

                Dim zCbo As ComboBox
                zCbo = ApplyToComboBox
                With zCbo
                    .Items.Clear()
                    ' Item order differs by section count. Several sections give 0 = section, 1 =
                    ' forward, 2 = whole; one section gives 0 = whole, 1 = forward. btnOk's Select
                    ' Case branches depend on this exact order.
                    If m_TotalSects > 1 Then
                        .Items.Add("This section")
                        .Items.Add("This point forward")
                        .Items.Add("Whole document")
                        .SelectedIndex = 0
                    Else
                        .Items.Add("Whole document")
                        .Items.Add("This point forward")
                        .SelectedIndex = 0
                    End If
                End With
            Else ' is a spreadsheet
                ' SpreadsheetGear margins are in points; dividing by 72 gives inches, e.g. 54 pt
                ' shows as 0.75.
                GroupBox1.Text = GroupBox1.Text & " (inch)"
                If Not (m_MainForm Is Nothing) Then
                    Dim pg As IPageSetup
                    Try
                        ' The view lock is held while the worksheet's page setup is read.
                        ' ReleaseLock sits after the inner Try so it runs even when a read fails
                        ' and the error is shown.
                        m_MainForm.WorkbookView1.GetLock()
                        pg = m_MainForm.WorkbookView1.ActiveWorksheet.PageSetup
                        TopMNumericUpDown.Value = CDec(pg.TopMargin / 72)
                        BottomMNumericUpDown.Value = CDec(pg.BottomMargin / 72)
                        LeftMNumericUpDown.Value = CDec(pg.LeftMargin / 72)
                        RightMNumericUpDown.Value = CDec(pg.RightMargin / 72)
                        'Set orientation.
                        PortraitButtonWithStyle.Pushed = CBool(IIf(pg.Orientation = PageOrientation.Portrait, True, False))
                        ' Any orientation other than Portrait shows as Landscape.
                        LandscapeButtonWithStyle.Pushed = CBool(IIf(pg.Orientation = PageOrientation.Portrait, False, True))
                        pg = Nothing
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Information, "Page Setup Error (SpreadSheet).")
                    End Try
                    m_MainForm.WorkbookView1.ReleaseLock()
                End If
            End If
        Catch ex As Exception
            ' Reports any failure during load, such as an out-of-range margin value, and leaves
            ' the dialog open.
            MessageBox.Show(ex.Message, "Error in frmPageSetup_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the document or worksheet.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Forces portrait on and landscape off, so clicking an already pushed button leaves it pushed.
    ''' </summary>
    Private Sub PortraitButtonWithStyle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PortraitButtonWithStyle.Click
        PortraitButtonWithStyle.Pushed = True
        LandscapeButtonWithStyle.Pushed = False

        'Show preview for current selection.
        PortraitPictureBox.Visible = PortraitButtonWithStyle.Pushed
        LandscapePictureBox.Visible = LandscapeButtonWithStyle.Pushed
    End Sub

    Private Sub LandscapeButtonWithStyle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LandscapeButtonWithStyle.Click
        PortraitButtonWithStyle.Pushed = False
        LandscapeButtonWithStyle.Pushed = True

        'Show preview for current selection.
        PortraitPictureBox.Visible = PortraitButtonWithStyle.Pushed
        LandscapePictureBox.Visible = LandscapeButtonWithStyle.Pushed
    End Sub

    ''' <summary>
    ''' Assigning this property, with either value, hides the margins group, retitles the tab, moves
    ''' the other two groups up and shrinks the form.
    ''' </summary>
    Public WriteOnly Property HideMargins() As Boolean
        Set(ByVal Value As Boolean)
            _HideMargins = Value
            GroupBox1.Visible = False
            TabControl1.TabPages(0).Title = "Orientation"
            GroupBox2.Location = New Point(8, 3)
            GroupBox3.Location = New Point(8, 95)
            Me.Size = New Size(Me.Width, 290)
        End Set
    End Property

    ''' <summary>
    ''' Converts each inch value back to points (0.75 × 72 = 54) and sets orientation from the
    ''' Portrait button, inside the view lock.
    ''' </summary>
    Private Sub SetPageSpreadSheet()
        Dim pg As IPageSetup
        pg = m_MainForm.WorkbookView1.ActiveWorksheet.PageSetup
        Try
            m_MainForm.WorkbookView1.GetLock()
            With pg
                ' Margin in points..stored in inches
                .TopMargin = System.Convert.ToDouble(TopMNumericUpDown.Value * CDec(72))
                .BottomMargin = System.Convert.ToDouble(BottomMNumericUpDown.Value * CDec(72))
                .LeftMargin = System.Convert.ToDouble(LeftMNumericUpDown.Value * CDec(72))
                .RightMargin = System.Convert.ToDouble(RightMNumericUpDown.Value * CDec(72))
                If PortraitButtonWithStyle.Pushed Then
                    .Orientation = PageOrientation.Portrait
                Else
                    .Orientation = PageOrientation.Landscape
                End If
            End With
            ' Page setup is a change to the workbook, which Save writes only when it is marked modified.
            m_MainForm.IsWorkbookModified = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Page Setup Error (SpreadSheet).")
        End Try
        m_MainForm.WorkbookView1.ReleaseLock()
    End Sub
    ''' <summary>
    ''' Applies the settings, then closes. Spreadsheet mode returns early; otherwise the meaning of
    ''' ApplyToComboBox.SelectedIndex depends on m_TotalSects captured at load.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim zTern As SubSystems.TE.tc
        If _isSpreadSheet = True Then
            SetPageSpreadSheet()
            Me.Close()
            Return
        End If
        zTern = m_MainForm.MTern
        If m_TotalSects > 1 Then
            Dim ZStartLine As Integer
            Dim ZSect As Integer
            Dim ZSSect As Integer
            Dim ZTerFields As SubSystems.TE.tc.StrTerField
            Dim ZFirstLine As Integer
            Dim ZPage As Integer
            Dim ZStartLCur As Integer
            Dim ZStartCCur As Integer
            Dim ZIsBreak As Boolean
            Dim ZIsLocked As Boolean
            Dim ZPages As Integer
            Dim I As Integer
            Dim J As Integer


            Select Case ApplyToComboBox.SelectedIndex
                ' -2 addresses the section under the cursor, which is still at its load position.
                ' CInt rounds to even, e.g. 2.5 cm × 567 = 1417.5 becomes 1418.
                Case Is = 0
                    'Set sect orientation and margins only this one sect.
                    zTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed)
                    zTern.TerSetMarginEx(-2, CInt(LeftMNumericUpDown.Value * m_MFactor), CInt(RightMNumericUpDown.Value * m_MFactor), CInt(TopMNumericUpDown.Value * m_MFactor), CInt(BottomMNumericUpDown.Value * m_MFactor))
                ' Unless the cursor is at the very start, a section break is inserted first so the
                ' change begins at the cursor. The document is then repaginated so that
                ' page-to-section lookups include the new section.
                Case Is = 1
                    'Set sect orientation and margins this sect forward...
                    If m_CurLine > 0 Or m_CurCol > 0 Then
                        'Always break sect...
                        zTern.TerSectBreak(True)
                        'Find out what kind of break we made.
                        ZIsBreak = True
                        zTern.TerGetSectInfo(ZStartLCur, ZStartCCur, ZIsLocked, ZSect)
                        zTern.TerSetSectEx(ZStartLCur, ZStartCCur, True)
                    End If
                    ' Repagination must come before TotalPages and the page-to-section calls are
                    ' read, or the new break would be missed.
                    zTern.TerRepaginate()
                    zTern.GetTerFields(ZTerFields)
                    'Get sect...
                    ZPages = ZTerFields.TotalPages
                    ' Sequence number of the cursor's section; sections with a number at or above
                    ' it receive the settings.
                    ZSect = zTern.TerGetSeqSect(zTern.TerGetPageSect(zTern.TerPageFromLine(ZTerFields.CurLine)))
                    ZSSect = -1
                    ' Walks every page but applies settings once per section, at its first page.
                    ' ZSSect remembers the last section handled. For example, page sections
                    ' 0,0,1,1,2 with ZSect = 1 apply at pages 2 and 4. The cursor is moved there
                    ' so -2 targets that section, then restored after the loop.
                    For I = 0 To ZPages - 1
                        J = zTern.TerGetSeqSect(zTern.TerGetPageSect(I))
                        If J >= ZSect And J <> ZSSect Then
                            ZSSect = J
                            ZStartLine = zTern.TerGetPageFirstLine(I)
                            zTern.SetTerCursorPos(ZStartLine)
                            'Set sect orientation and margins.
                            zTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed)
                            zTern.TerSetMarginEx(-2, CInt(LeftMNumericUpDown.Value * m_MFactor), CInt(RightMNumericUpDown.Value * m_MFactor), CInt(TopMNumericUpDown.Value * m_MFactor), CInt(BottomMNumericUpDown.Value * m_MFactor))
                        End If
                    Next I
                    'Restore cursor.
                    zTern.SetTerCursorPos(m_CurLine, m_CurCol)
                ' Orientation is applied per section by the same page walk. Margins are set once
                ' with -1 for the whole document after the loop.
                Case Is = 2
                    'Set sect orientation and margins for whole doc.
                    zTern.GetTerFields(ZTerFields)
                    'Get sect...
                    ZPages = ZTerFields.TotalPages
                    ZSSect = -1
                    For I = 0 To ZPages - 1
                        J = zTern.TerGetSeqSect(zTern.TerGetPageSect(I))
                        If J <> ZSSect Then
                            ZSSect = J
                            ZStartLine = zTern.TerGetPageFirstLine(I)
                            zTern.SetTerCursorPos(ZStartLine)
                            'Set sect orientation and margins.
                            zTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed)
                        End If
                    Next I
                    'Set doc margins.
                    zTern.TerSetMarginEx(-1, CInt(LeftMNumericUpDown.Value * m_MFactor), CInt(RightMNumericUpDown.Value * m_MFactor), CInt(TopMNumericUpDown.Value * m_MFactor), CInt(BottomMNumericUpDown.Value * m_MFactor))
                    'Restore cursor.
                    zTern.SetTerCursorPos(m_CurLine, m_CurCol)
                ' No selection (index -1) applies nothing, and the dialog still closes.
                Case Else
            End Select
        Else
            ' Single-section document; the combo lists only "Whole document" and "This point
            ' forward".
            Dim ZStartLine As Integer
            Dim ZSect As Integer
            Dim ZTerFields As SubSystems.TE.tc.StrTerField
            Dim ZFirstLine As Integer
            Dim ZPage As Integer
            Dim ZStartLCur As Integer
            Dim ZStartCCur As Integer
            Dim ZIsBreak As Boolean
            Dim ZIsLocked As Boolean
            Dim ZPages As Integer
            Dim I As Integer
            Dim J As Integer

            'Apply doc settings.
            Select Case ApplyToComboBox.SelectedIndex
                ' Index 0 here is "Whole document", so margins use -1 while orientation goes to
                ' the one section.
                Case Is = 0
                    'Set doc orientation and margins.
                    'Set sect orientation only this one sect.
                    zTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed)
                    zTern.TerSetMarginEx(-1, CInt(LeftMNumericUpDown.Value * m_MFactor), CInt(RightMNumericUpDown.Value * m_MFactor), CInt(TopMNumericUpDown.Value * m_MFactor), CInt(BottomMNumericUpDown.Value * m_MFactor))

                ' With only one section before the break, no repagination or page walk is done.
                ' Orientation and -2 margins are applied once, wherever the cursor sits after the
                ' break, and the cursor is not restored.
                Case Is = 1
                    'Set doc orientation and margins in form of sect from this point forward. 
                    'Add section margin since ODT doesn't support document margin attribute.
                    If m_CurLine > 0 Or m_CurCol > 0 Then
                        'Always break sect...
                        zTern.TerSectBreak(True)
                        'Find out what kind of break we made.
                        zTern.TerGetSectInfo(ZStartLCur, ZStartCCur, ZIsLocked, ZSect)
                        zTern.TerSetSectEx(ZStartLCur, ZStartCCur, True)
                    End If
                    'Set sect orientation and margins.
                    zTern.TerSetSectOrient(PortraitButtonWithStyle.Pushed)
                    'Set sect margins.
                    zTern.TerSetMarginEx(-2, CInt(LeftMNumericUpDown.Value * m_MFactor), CInt(RightMNumericUpDown.Value * m_MFactor), CInt(TopMNumericUpDown.Value * m_MFactor), CInt(BottomMNumericUpDown.Value * m_MFactor))
            End Select
        End If
        ' Closes after applying; no DialogResult is set for OK.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Must be set before the dialog is shown, since Load uses it immediately.
    ''' </summary>
    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal Value As frmMain)
            m_MainForm = Value
        End Set
    End Property

    ''' <summary>
    ''' GroupBox2 (Orientation) is shown only when the value is True, and True also sets the form
    ''' height to 278.
    ''' </summary>
    Public WriteOnly Property HidePreview() As Boolean
        Set(ByVal Value As Boolean)
            _HidePreview = Value
            GroupBox2.Visible = Value
            If Value = True Then
                ' Resize the form
                Me.Size = New Size(Me.Width, 278)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Must be set before Load runs, because both Load and btnOk branch on it.
    ''' </summary>
    Public WriteOnly Property IsSpreadSheet() As Boolean
        Set(ByVal Value As Boolean)
            _isSpreadSheet = Value
        End Set
    End Property

End Class

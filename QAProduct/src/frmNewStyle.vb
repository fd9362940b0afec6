''' <summary>
''' Form that edits six clsFontSettings objects (the four document parts listed in
''' InsSecCheckedListBox plus the table-of-contents body and header line), renders the four parts
''' into a read-only preview editor, and writes everything, along with the page-break, TOC and HTML
''' choices, to an INI-style .sty file. Throughout, list index 0 to 3 maps to Section, Question
''' Title, Question Text and Answer, and that mapping is repeated in many Select Case blocks that
''' must stay in step.
''' </summary>
Public Class frmNewStyle
    ''' <summary>
    ''' Font settings for list entry 0. The next five fields follow the same pattern for entries 1
    ''' to 3 and the two TOC tabs. All six are created in PopulateInsSecCheckedListBox, and nearly
    ''' every handler dereferences them, so that method must run before any event can fire.
    ''' </summary>
    Private SecFontSets As clsFontSettings
    Private QTitleFontSets As clsFontSettings
    Private QTextFontSets As clsFontSettings
    Private AnsFontSets As clsFontSettings
    Private TOCFontSets As clsFontSettings
    Private TOCHFontSets As clsFontSettings
    ''' <summary>
    ''' Off-screen editor that formats one sample at a time before the sample is inserted into
    ''' Tern1. It is created on the first UpdatePreview and reused afterwards, so ApplyAllFontInfo
    ''' can only run after that first call.
    ''' </summary>
    Private m_TernTmp As SubSystems.TE.Tern
    Private CheckedStatusChanged As Boolean
    ''' <summary>
    ''' Index of the list entry last selected. The font dialog and alignment buttons use it to pick
    ''' which settings object to change. It starts at 0, so before any selection those buttons act
    ''' on the Section settings.
    ''' </summary>
    Private CurSelectedIndex As Integer
    ''' <summary>
    ''' Empty when creating a new style. When it is set, Load reads the file and Save overwrites it
    ''' after confirmation. The first save of a new style fills it in.
    ''' </summary>
    Private m_StyleFilePath As String
    ''' <summary>
    ''' Must be set before the form is shown whenever the activation check or the save prompt for an
    ''' existing file can run, because both dereference it without a null check.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    Public WriteOnly Property StyleFilePath() As String
        Set(ByVal value As String)
            m_StyleFilePath = value
        End Set
    End Property

    Private Sub frmNewStyle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window title tells the user whether a file path was supplied before the form loaded.
        If Not String.IsNullOrEmpty(m_StyleFilePath) Then
            Me.Text = "Edit Plan Style"
        Else
            Me.Text = "New Plan Style"
        End If
        ' The designer places both group boxes at fixed spots in Panel3. Here both fill the panel
        ' and only one is visible at a time, with OptionsButton swapping them.
        PreviewGroupBox.Dock = DockStyle.Fill
        PreviewGroupBox.Visible = True
        OtherSetsGroupBox.Dock = DockStyle.Fill
        OtherSetsGroupBox.Visible = False

        ' The preview starts from the application's default font in DefFont, and read-only mode
        ' stops the user typing into the sample.
        Tern1.SetTerDefaultFont(DefFont.typeface, DefFont.PointSize, DefFont.style, DefFont.Color, True)
        Tern1.ReadOnlyMode = True

        ' Must come before the next line: setting SelectedIndex raises SelectedValueChanged, and
        ' its handler dereferences the settings objects created here.
        PopulateInsSecCheckedListBox()
        InsSecCheckedListBox.SelectedIndex = 0

        ' Runs after the settings objects exist, because checking IncTOCCheckBox raises its
        ' CheckedChanged handler, which writes to TOCFontSets and TOCHFontSets.
        InitOtherSettings()

        ' Renders the defaults first. When a path is given, LoadFontSetsFromFile overwrites all
        ' settings and renders again.
        UpdatePreview()

        FontLabel.Text = "Sample Text"

        ' Loading happens last so that file values replace every default set above.
        If Not String.IsNullOrEmpty(m_StyleFilePath) Then
            LoadFontSetsFromFile()
        End If
    End Sub

    ''' <summary>
    ''' Resets the options panel to its defaults: Normal save format, questions done, no page
    ''' breaks, frames, and TOC included. Because Normal is checked, its handler disables the HTML
    ''' options group.
    ''' </summary>
    Private Sub InitOtherSettings()
        NormalRadioButton.Checked = True
        QDRadioButton.Checked = True
        PopulatePageBreakComboBox()
        ' Index 0 is "(None)". SaveStyle stores the index rather than the text, so the item order
        ' in PopulatePageBreakComboBox is part of the file format.
        PageBreaksComboBox.SelectedIndex = 0
        FramesRadioButton.Checked = True

        ' The check box starts unchecked in the designer, so this change raises
        ' IncTOCCheckBox_CheckedChanged, which sets both TOC Show flags to True and shows
        ' TabControl2.
        IncTOCCheckBox.Checked = True
        ' The designer leaves TabControl2 on its second tab; this opens it on the first.
        TabControl2.TabPages(0).Selected = True

        TOCFontLabel.Text = "Sample Text"
        ' The label text is fixed sample text; only its font and colour follow the settings.
        UpdateTOCFontLabelText()

        TOCHFontLabel.Text = "Sample Text"
        UpdateTOCHFontLabelText()

    End Sub

    ''' <summary>
    ''' Order matters: SaveStyle writes SelectedIndex and LoadFontSetsFromFile sets it back, so 0, 1
    ''' and 2 in a style file mean these three entries in this order.
    ''' </summary>
    Private Sub PopulatePageBreakComboBox()
        PageBreaksComboBox.Items.Clear()
        PageBreaksComboBox.Items.Add("(None)")
        PageBreaksComboBox.Items.Add("After Each Answer")
        PageBreaksComboBox.Items.Add("Before Each Section")
    End Sub

    ''' <summary>
    ''' Builds the four list entries and fresh settings for all six parts. Each entry's initial
    ''' check state matches its Show flag (Question Title and Your Answer are checked and have Show
    ''' True). This keeps the selection handler from seeing a mismatch and rebuilding the preview on
    ''' the first selection.
    ''' </summary>
    Private Sub PopulateInsSecCheckedListBox()
        InsSecCheckedListBox.Items.Clear()

        SecFontSets = SetDefaultFont()
        ' 1 is the value the centre button stores, so sections start centred. RGB(255, 0, 0) packs
        ' pure red into the integer colour format that all the settings use.
        SecFontSets.Alignment = 1
        SecFontSets.FontSize = 14
        SecFontSets.FontBold = True
        SecFontSets.FontForeColor = RGB(255, 0, 0)
        InsSecCheckedListBox.Items.Add("Section")

        QTitleFontSets = SetDefaultFont()
        QTitleFontSets.Show = True
        QTitleFontSets.FontUnderLine = True
        InsSecCheckedListBox.Items.Add("Question Title", CheckState.Checked)

        QTextFontSets = SetDefaultFont()
        QTextFontSets.FontSize = 8
        QTextFontSets.FontItalic = True
        QTextFontSets.FontForeColor = vbBlue
        InsSecCheckedListBox.Items.Add("Question Text")

        AnsFontSets = SetDefaultFont()
        AnsFontSets.Show = True
        ' With Ignore True, ApplyAllFontInfo adds no formatting, so the answer sample keeps the
        ' editor's default look, which matches the "Show text As typed" option.
        AnsFontSets.Ignore = True
        InsSecCheckedListBox.Items.Add("Your Answer", CheckState.Checked)

        TOCFontSets = SetDefaultFont()
        TOCHFontSets = SetDefaultFont()
        ' The TOC header starts centred while the TOC body keeps the default alignment; no control
        ' changes TOCFontSets.Alignment.
        TOCHFontSets.Alignment = 1
    End Sub

    ''' <summary>
    ''' Returns a new object on every call, so each part gets its own settings and editing one never
    ''' changes another. Defaults: Arial 10, no styles, black text, alignment 1024 (the value the
    ''' left button stores), and &amp;H80000005 as background, which ApplyAllFontInfo skips.
    ''' </summary>
    Private Function SetDefaultFont() As clsFontSettings
        Dim FontSets As clsFontSettings = Nothing

        FontSets = New clsFontSettings
        FontSets.Alignment = 1024
        FontSets.Show = False
        FontSets.Ignore = False
        FontSets.FontName = "Arial"
        FontSets.FontSize = 10
        FontSets.FontBold = False
        FontSets.FontItalic = False
        FontSets.FontUnderLine = False
        FontSets.FontStrikeOut = False
        FontSets.FontForeColor = vbBlack
        FontSets.FontBackColor = &H80000005

        SetDefaultFont = FontSets
        ' Clearing the local does not affect the returned object, because the function result
        ' already holds the reference.
        FontSets = Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the whole preview from scratch. It clears Tern1, then for each checked entry loads
    ''' a fixed sample into m_TernTmp, formats it, saves it as RTF to a uniquely named temp file,
    ''' inserts that file at the end of Tern1 and deletes it. Unchecked entries are skipped, so the
    ''' preview shows, in list order, only the parts that will appear.
    ''' </summary>
    Private Sub UpdatePreview()
        Dim SrcFontSets As clsFontSettings = Nothing
        Dim TmpTernFile As String = String.Empty

        'why not just use Tern1.TerCommand(lPrCmd_ClrTerFmt)? If we don't, then the initial default font bleeds into the samples?
        Tern1.Data = ""
        Tern1.TerCommand(613)
        Tern1.InsertTerText(vbCrLf & Chr(0), True) 'prevents initial char in doc from being showing as deleted

        ' Created lazily on first use and kept for the form's lifetime.
        If m_TernTmp Is Nothing Then
            m_TernTmp = New SubSystems.TE.Tern
        End If

        m_TernTmp.Data = String.Empty
        ' The Select Case below covers indexes 0 to 3 only, so any new list entry needs a matching
        ' case here; otherwise SrcFontSets keeps the previous entry's settings.
        For i As Integer = 0 To InsSecCheckedListBox.Items.Count - 1
            If InsSecCheckedListBox.GetItemChecked(i) Then
                Select Case i
                    Case 0 : m_TernTmp.Data = "Executive Summary" : SrcFontSets = SecFontSets
                    Case 1 : m_TernTmp.Data = "Business Overview" : SrcFontSets = QTitleFontSets
                    Case 2 : m_TernTmp.Data = "Describe how your business has performed and what are your sales." : SrcFontSets = QTextFontSets
                    Case 3 : m_TernTmp.Data = "Things are going very well, with a 10% growth over the last year" : SrcFontSets = AnsFontSets
                End Select

                m_TernTmp.TerCommand(625)

                ' Formatting is applied to the temp editor after the sample text is loaded and
                ' before it is saved, so the style travels inside the RTF rather than depending on
                ' Tern1's own formatting.
                ApplyAllFontInfo(SrcFontSets)

                m_TernTmp.DeselectTerText(True)
                m_TernTmp.TerSetOutputFormat(2)

                ' A new GUID per entry gives each temp file a distinct name. TmpRTFSavedPath must
                ' point to a writable folder, or SaveTerFile cannot create the file.
                TmpTernFile = TmpRTFSavedPath & "\" & System.Guid.NewGuid.ToString & ".rtf"
                m_TernTmp.SaveTerFile(TmpTernFile)

                ' Clearing the temp editor before the next entry stops one sample's text from
                ' carrying into the next file.
                m_TernTmp.Data = ""
                Tern1.TerInsertRtfFile(TmpTernFile, -1, -1, True)
                ' The temp file is removed only after Tern1 has read it.
                If System.IO.File.Exists(TmpTernFile) Then Kill(TmpTernFile)

                'Once you open an rtf file and then goto a new page you always get "some" default font.
                'So if your starting font is something other than what was there before you open the rtf file and insert a page break.
                'We need lPrCmd_ClearTerFmt to do this properly.

                Tern1.InsertTerText(vbCrLf & Chr(0), True)  '0 term needed to trick display of font 
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies one part's settings to the text in m_TernTmp. When Ignore is True nothing is
    ''' applied, leaving the editor's default look. Character styles are only ever switched on here,
    ''' never off.
    ''' </summary>
    Private Sub ApplyAllFontInfo(ByVal FontSets As clsFontSettings)
        With FontSets
            If Not .Ignore Then
                m_TernTmp.SetTerFont(.FontName, True)
                m_TernTmp.SetTerPointSize(.FontSize, True)
                If .FontBold Then m_TernTmp.SetTerCharStyle(2, True, True)
                If .FontItalic Then m_TernTmp.SetTerCharStyle(4, True, True)
                If .FontUnderLine Then m_TernTmp.SetTerCharStyle(1, True, True)
                If .FontStrikeOut Then m_TernTmp.SetTerCharStyle(8, True, True)
                ' vbButtonText is a system colour constant rather than an RGB value, so it is
                ' mapped to black before being split into red, green and blue.
                If .FontForeColor = vbButtonText Then
                    m_TernTmp.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
                Else
                    m_TernTmp.SetTerColor(Color.FromArgb(GetRGB(.FontForeColor, 1), GetRGB(.FontForeColor, 2), GetRGB(.FontForeColor, 3)), True)
                End If
                ' Only a background other than the SetDefaultFont default is painted behind the
                ' text.
                If .FontBackColor <> &H80000005 Then
                    m_TernTmp.SetTerBkColor(Color.FromArgb(GetRGB(.FontBackColor, 1), GetRGB(.FontBackColor, 2), GetRGB(.FontBackColor, 3)), True)
                End If
                ' Alignment is passed through unchanged; the values are those the alignment
                ' buttons store: 1024, 1, 2 or 2048.
                m_TernTmp.SetTerParaFmt(.Alignment, True, True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' CloseButton is also the form's CancelButton, so Esc closes the form too. Settings live only
    ''' in the form's fields, so changes not yet saved are lost.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Updates the editing controls for the entry shown. When GrpBoxShow is False (the entry is
    ''' unchecked), every editing control is hidden. Otherwise FontLabel takes the part's font and
    ''' colour and the alignment buttons are synced. The Answer entry (index 3) also shows the two
    ''' radio buttons and moves the font and alignment groups below them, keeping the groups hidden.
    ''' Other entries move the groups up to fill the space.
    ''' </summary>
    Private Sub UpdateSampleTextLabel(ByVal GrpBoxShow As Boolean, ByVal Index As Integer)
        If GrpBoxShow Then
            Dim FontSets As clsFontSettings = Nothing
            Dim MyFontStyle As FontStyle
            ' Index must be 0 to 3; any other value leaves FontSets as Nothing and the With block
            ' below throws.
            Select Case Index
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select
            With FontSets
                ' MyFontStyle starts as 0 (Regular), and each flag ORs in one style; for example,
                ' bold plus underline gives Bold Or Underline.
                If .FontBold Then MyFontStyle = MyFontStyle Or FontStyle.Bold
                If .FontItalic Then MyFontStyle = MyFontStyle Or FontStyle.Italic
                If .FontUnderLine Then MyFontStyle = MyFontStyle Or FontStyle.Underline
                If .FontStrikeOut Then MyFontStyle = MyFontStyle Or FontStyle.Strikeout

                Dim TmpFont As New Font(.FontName, CSng(.FontSize), MyFontStyle)
                FontLabel.Font = TmpFont
                FontLabel.ForeColor = System.Drawing.Color.FromArgb(GetRGB(.FontForeColor, 1), GetRGB(.FontForeColor, 2), GetRGB(.FontForeColor, 3))
                UpdateParaAlignmentButtons(.Alignment)

                '*** Show "New/Ex Style" radio buttons & lower both groupboxes
                If Index = 3 Then
                    ExistingStyleRadioButton.Visible = True
                    NewStyleRadioButton.Visible = True
                    ExistingStyleRadioButton.Select()
                    ' These positions leave room for the radio buttons at the top of GroupBox1.
                    ' The Else branch uses higher positions because those buttons are hidden.
                    FontGroupBox.Location = New System.Drawing.Point(6, 66)
                    AlignmentGroupBox.Location = New System.Drawing.Point(6, 124)
                    FontGroupBox.Visible = False
                    AlignmentGroupBox.Visible = False
                Else
                    ExistingStyleRadioButton.Visible = False
                    NewStyleRadioButton.Visible = False
                    FontGroupBox.Location = New System.Drawing.Point(6, 20)
                    AlignmentGroupBox.Location = New System.Drawing.Point(6, 78)
                    FontGroupBox.Visible = True
                    AlignmentGroupBox.Visible = True
                End If
            End With
            FontSets = Nothing
        Else
            ExistingStyleRadioButton.Visible = False
            NewStyleRadioButton.Visible = False
            FontGroupBox.Visible = False
            AlignmentGroupBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clears all four buttons, then checks the one matching the stored value. The second group of
    ''' cases maps 1032, 9, 10 and 2056 to the same buttons as 1024, 1, 2 and 2048. Any other value
    ''' leaves all four unchecked.
    ''' </summary>
    Private Sub UpdateParaAlignmentButtons(ByVal flags As Integer)
        LeftAlignToolStripButton.CheckState = CheckState.Unchecked
        CenterAlignToolStripButton.CheckState = CheckState.Unchecked
        RightAlignToolStripButton.CheckState = CheckState.Unchecked
        JustifyToolStripButton.CheckState = CheckState.Unchecked
        Select Case flags
            Case 1024
                LeftAlignToolStripButton.CheckState = CheckState.Checked
            Case 1
                CenterAlignToolStripButton.CheckState = CheckState.Checked
            Case 2
                RightAlignToolStripButton.CheckState = CheckState.Checked
            Case 2048
                JustifyToolStripButton.CheckState = CheckState.Checked
            Case 1032
                LeftAlignToolStripButton.CheckState = CheckState.Checked
            Case 9
                CenterAlignToolStripButton.CheckState = CheckState.Checked
            Case 10
                RightAlignToolStripButton.CheckState = CheckState.Checked
            Case 2056
                JustifyToolStripButton.CheckState = CheckState.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Runs whenever the selected entry changes, including when code sets SelectedIndex, and after
    ''' each key in the list, so the space bar toggling the selected entry's box is seen too. It
    ''' enforces the edition limit on Question Text, then reconciles the entry's check box with the
    ''' part's Show flag, rebuilding the preview only when the two differ. Finally it switches the
    ''' right panel back to the preview.
    ''' </summary>
    Private Sub InsSecCheckedListBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsSecCheckedListBox.SelectedValueChanged, InsSecCheckedListBox.KeyUp
        Dim FontSets As clsFontSettings = Nothing

        ' A SelectedIndex of -1, which UpdateInsSecCheckedListBox sets briefly, is ignored.
        If InsSecCheckedListBox.SelectedIndex >= 0 Then
            ' IsNewPiracy decides which activation object reports the edition. Both paths apply
            ' the same rule: the Professional edition cannot include Question Text (index 2), so
            ' the entry is unchecked and the user is told.
            If IsNewPiracy Then
                If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Professional Then
                    If InsSecCheckedListBox.SelectedIndex = 2 AndAlso InsSecCheckedListBox.GetItemChecked(InsSecCheckedListBox.SelectedIndex) Then
                        ' Unchecking before the reconciliation below keeps Show False for Question
                        ' Text, so the preview never includes it in this edition.
                        InsSecCheckedListBox.SetItemChecked(2, False)
                        MessageBox.Show("Professional edition is not allowed to add Question text to the manual.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If
            ElseIf MyAppInfo.CurProdEdition = ProductEdition.Professional AndAlso InsSecCheckedListBox.SelectedIndex = 2 AndAlso InsSecCheckedListBox.GetItemChecked(InsSecCheckedListBox.SelectedIndex) Then
                InsSecCheckedListBox.SetItemChecked(2, False)
                MessageBox.Show("Professional edition is not allowed to add Question text to the manual.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            CurSelectedIndex = InsSecCheckedListBox.SelectedIndex
            Select Case CurSelectedIndex
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select
            ' Example: the user checks Question Text while its Show is False. The label shows its
            ' font, the preview is rebuilt with the new part, and Show becomes True. UpdatePreview
            ' reads the check boxes, not Show, so setting Show after the call is fine.
            If InsSecCheckedListBox.GetItemChecked(InsSecCheckedListBox.SelectedIndex) Then
                UpdateSampleTextLabel(True, CurSelectedIndex)
                If Not FontSets.Show Then
                    UpdatePreview()
                End If
                FontSets.Show = True
            Else
                UpdateSampleTextLabel(False, CurSelectedIndex)
                If FontSets.Show Then
                    UpdatePreview()
                End If
                FontSets.Show = False
            End If

            ' Any selection brings back the preview panel and resets the toggle button's text to
            ' match.
            PreviewGroupBox.Visible = True
            OtherSetsGroupBox.Visible = False

            OptionsButton.Text = "Options"
        End If
    End Sub

    ''' <summary>
    ''' Choosing "Show text As typed" sets Ignore on the answer settings, so the answer sample is
    ''' left unformatted; the handler also hides the editing groups and re-renders. It acts only on
    ''' the button becoming checked, since the partner button's unchecking also raises
    ''' CheckedChanged.
    ''' </summary>
    Private Sub ExistingStyleRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExistingStyleRadioButton.CheckedChanged
        If ExistingStyleRadioButton.Checked Then
            AnsFontSets.Ignore = True
            FontGroupBox.Visible = False
            AlignmentGroupBox.Visible = False
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' The opposite choice: clearing Ignore lets the answer's own font and alignment apply, so the
    ''' editing groups are shown and the preview is rebuilt.
    ''' </summary>
    Private Sub NewStyleRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewStyleRadioButton.CheckedChanged
        If NewStyleRadioButton.Checked Then
            AnsFontSets.Ignore = False
            FontGroupBox.Visible = True
            AlignmentGroupBox.Visible = True
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' Edits the font of the part picked by CurSelectedIndex. The dialog is preloaded with the
    ''' stored font and colour. On OK every field is copied back, and FontLabel and the preview are
    ''' refreshed. Cancel leaves the settings untouched.
    ''' </summary>
    Private Sub FontDiagButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontDiagButton.Click
        Dim MyFontStyle As FontStyle
        Dim FontSets As clsFontSettings = Nothing
        Select Case CurSelectedIndex
            Case 0 : FontSets = SecFontSets
            Case 1 : FontSets = QTitleFontSets
            Case 2 : FontSets = QTextFontSets
            Case 3 : FontSets = AnsFontSets
        End Select
        With FontDialog1
            .ShowColor = True
            If FontSets.FontBold Then MyFontStyle = MyFontStyle Or FontStyle.Bold
            If FontSets.FontItalic Then MyFontStyle = MyFontStyle Or FontStyle.Italic
            If FontSets.FontUnderLine Then MyFontStyle = MyFontStyle Or FontStyle.Underline
            If FontSets.FontStrikeOut Then MyFontStyle = MyFontStyle Or FontStyle.Strikeout
            .Font = New Font(FontSets.FontName, CSng(FontSets.FontSize), MyFontStyle)
            .Color = System.Drawing.Color.FromArgb(GetRGB(FontSets.FontForeColor, 1), GetRGB(FontSets.FontForeColor, 2), GetRGB(FontSets.FontForeColor, 3))
        End With
        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            With FontDialog1
                FontSets.FontName = .Font.Name
                ' CInt rounds half to even, so a 10.5 pt choice is stored as 10 and 11.5 as 12;
                ' sizes are always whole points.
                FontSets.FontSize = CInt(.Font.Size)
                FontSets.FontBold = .Font.Bold
                FontSets.FontItalic = .Font.Italic
                FontSets.FontUnderLine = .Font.Underline
                FontSets.FontStrikeOut = .Font.Strikeout
                ' RGB packs the colour as red + green × 256 + blue × 65536; for example, pure blue
                ' (0, 0, 255) becomes 16711680, the same integer form the other colour settings
                ' hold.
                FontSets.FontForeColor = RGB(CInt(.Color.R), CInt(.Color.G), CInt(.Color.B))
            End With
            UpdateSampleTextLabel(True, CurSelectedIndex)
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' Stores 1024 for the current part and makes this the only checked button. Clicking a button
    ''' that is already checked does nothing, which avoids a needless preview rebuild. The buttons
    ''' do not toggle themselves, so their state is set here by hand.
    ''' </summary>
    Private Sub LeftAlignToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftAlignToolStripButton.Click

        Dim FontSets As clsFontSettings = Nothing

        If LeftAlignToolStripButton.CheckState = CheckState.Unchecked Then

            Select Case CurSelectedIndex
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select

            FontSets.Alignment = 1024
            LeftAlignToolStripButton.CheckState = CheckState.Checked
            CenterAlignToolStripButton.CheckState = CheckState.Unchecked
            RightAlignToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the left button, storing 1, the value UpdateParaAlignmentButtons maps to the
    ''' centre button.
    ''' </summary>
    Private Sub CenterAlignToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterAlignToolStripButton.Click
        Dim FontSets As clsFontSettings = Nothing
        If CenterAlignToolStripButton.CheckState = CheckState.Unchecked Then

            Select Case CurSelectedIndex
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select

            FontSets.Alignment = 1

            LeftAlignToolStripButton.CheckState = CheckState.Unchecked
            CenterAlignToolStripButton.CheckState = CheckState.Checked
            RightAlignToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, storing 2 for the right button.
    ''' </summary>
    Private Sub RightAlignToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightAlignToolStripButton.Click
        Dim FontSets As clsFontSettings = Nothing
        If RightAlignToolStripButton.CheckState = CheckState.Unchecked Then

            Select Case CurSelectedIndex
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select

            FontSets.Alignment = 2

            LeftAlignToolStripButton.CheckState = CheckState.Unchecked
            CenterAlignToolStripButton.CheckState = CheckState.Unchecked
            RightAlignToolStripButton.CheckState = CheckState.Checked
            JustifyToolStripButton.CheckState = CheckState.Unchecked
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, storing 2048 for the justify button.
    ''' </summary>
    Private Sub JustifyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JustifyToolStripButton.Click
        Dim FontSets As clsFontSettings = Nothing
        If JustifyToolStripButton.CheckState = CheckState.Unchecked Then

            Select Case CurSelectedIndex
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select

            FontSets.Alignment = 2048

            LeftAlignToolStripButton.CheckState = CheckState.Unchecked
            CenterAlignToolStripButton.CheckState = CheckState.Unchecked
            RightAlignToolStripButton.CheckState = CheckState.Unchecked
            JustifyToolStripButton.CheckState = CheckState.Checked
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' For a new style, asks for a file name under the Styles folder next to the executable,
    ''' replaces any existing file, saves, remembers the path and reloads from the file, which also
    ''' renames the tab. An existing style is overwritten only after the user answers Yes.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If String.IsNullOrEmpty(m_StyleFilePath) Then
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "\Styles"
            SaveFileDialog1.Title = "Save Style As..."
            SaveFileDialog1.Filter = "Plan Style Files (*.sty)|*.sty"
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Deleting first means the file afterwards holds only the keys SaveStyle writes,
                ' with nothing left over from an older file of that name.
                If System.IO.File.Exists(SaveFileDialog1.FileName) Then Kill(SaveFileDialog1.FileName)
                SaveStyle(SaveFileDialog1.FileName)
                m_StyleFilePath = SaveFileDialog1.FileName
                LoadFontSetsFromFile() 'refreshing, could use UpdatePreview?
            End If
        Else
            If MessageBox.Show("Would you like to save [" & System.IO.Path.GetFileName(m_StyleFilePath) & "]?", m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                SaveStyle(m_StyleFilePath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes six INI sections, one per part, each with the same eleven keys, then an "Other"
    ''' section. CStr writes Booleans as "True" or "False" and writes colours and alignment as
    ''' decimal integers, matching the CBool and CInt parsing in LoadFontSetsFromFile. These section
    ''' names form the file format and must match that method exactly.
    ''' </summary>
    Private Sub SaveStyle(ByVal FilePath As String)
        Dim SectionName As String = String.Empty
        Dim FontSets As clsFontSettings = Nothing

        For i As Integer = 0 To 5
            Select Case i
                Case 0 : SectionName = "Section" : FontSets = SecFontSets
                Case 1 : SectionName = "Question Header" : FontSets = QTitleFontSets
                Case 2 : SectionName = "Question Text" : FontSets = QTextFontSets
                Case 3 : SectionName = "Answer" : FontSets = AnsFontSets
                Case 4 : SectionName = "TOC" : FontSets = TOCFontSets
                Case 5 : SectionName = "TOC_HEADER" : FontSets = TOCHFontSets
            End Select

            INIAcc.INIWrite(FilePath, SectionName, "Align", CStr(FontSets.Alignment))
            INIAcc.INIWrite(FilePath, SectionName, "Show", CStr(FontSets.Show))
            INIAcc.INIWrite(FilePath, SectionName, "Ignore", CStr(FontSets.Ignore))
            INIAcc.INIWrite(FilePath, SectionName, "Font", FontSets.FontName)
            INIAcc.INIWrite(FilePath, SectionName, "Size", CStr(FontSets.FontSize))
            INIAcc.INIWrite(FilePath, SectionName, "Bold", CStr(FontSets.FontBold))
            INIAcc.INIWrite(FilePath, SectionName, "Italic", CStr(FontSets.FontItalic))
            INIAcc.INIWrite(FilePath, SectionName, "ULine", CStr(FontSets.FontUnderLine))
            INIAcc.INIWrite(FilePath, SectionName, "Strike", CStr(FontSets.FontStrikeOut))
            INIAcc.INIWrite(FilePath, SectionName, "TextColor", CStr(FontSets.FontForeColor))
            INIAcc.INIWrite(FilePath, SectionName, "BackColor", CStr(FontSets.FontBackColor))
        Next

        ' Only one radio button of each pair is stored; its partner shares the same group box, so
        ' its state follows.
        INIAcc.INIWrite(FilePath, "Other", "PageBreaks", CStr(PageBreaksComboBox.SelectedIndex))
        ' The TOC key stores the check box, while the TOC and TOC_HEADER sections above store the
        ' Show flags it drives.
        INIAcc.INIWrite(FilePath, "Other", "TOC", CStr(IncTOCCheckBox.Checked))
        INIAcc.INIWrite(FilePath, "Other", "ALL", CStr(AllQRadioButton.Checked))
        INIAcc.INIWrite(FilePath, "Other", "HTML", CStr(HTMLRadioButton.Checked))
        INIAcc.INIWrite(FilePath, "Other", "Frames", CStr(FramesRadioButton.Checked))

    End Sub

    ''' <summary>
    ''' The button's text doubles as the panel state: "Options" means the preview is showing, and
    ''' "Preview" means the settings are showing. Other methods that show the preview reset the text
    ''' to "Options", so the text and the visible panel always agree.
    ''' </summary>
    Private Sub OptionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsButton.Click
        If OptionsButton.Text = "Options" Then
            OptionsButton.Text = "Preview"
            PreviewGroupBox.Visible = False
            OtherSetsGroupBox.Visible = True
        ElseIf OptionsButton.Text = "Preview" Then
            OptionsButton.Text = "Options"
            PreviewGroupBox.Visible = True
            OtherSetsGroupBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The HTML options only apply to HTML output, so the group is disabled for Normal. Only the
    ''' newly checked button acts, since both buttons raise the event when the choice changes.
    ''' </summary>
    Private Sub NormalRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalRadioButton.CheckedChanged
        If NormalRadioButton.Checked Then
            HTMLOptGroupBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Counterpart that enables the HTML options group when HTML is chosen.
    ''' </summary>
    Private Sub HTMLRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLRadioButton.CheckedChanged
        If HTMLRadioButton.Checked Then
            HTMLOptGroupBox.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps both TOC Show flags equal to the check box and hides the TOC font tabs when no table
    ''' of contents is wanted. It fires only when the checked state actually changes.
    ''' </summary>
    Private Sub IncTOCCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncTOCCheckBox.CheckedChanged
        If IncTOCCheckBox.Checked Then
            TOCFontSets.Show = True
            TOCHFontSets.Show = True
            TabControl2.Visible = True
        Else
            TOCFontSets.Show = False
            TOCHFontSets.Show = False
            TabControl2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as FontDiagButton_Click but always targets TOCFontSets. It refreshes only
    ''' TOCFontLabel, because the preview never contains TOC text.
    ''' </summary>
    Private Sub TOCFontDiagButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOCFontDiagButton.Click
        Dim MyFontStyle As FontStyle
        With FontDialog1
            .ShowColor = True
            If TOCFontSets.FontBold Then MyFontStyle = MyFontStyle Or FontStyle.Bold
            If TOCFontSets.FontItalic Then MyFontStyle = MyFontStyle Or FontStyle.Italic
            If TOCFontSets.FontUnderLine Then MyFontStyle = MyFontStyle Or FontStyle.Underline
            If TOCFontSets.FontStrikeOut Then MyFontStyle = MyFontStyle Or FontStyle.Strikeout
            .Font = New Font(TOCFontSets.FontName, CSng(TOCFontSets.FontSize), MyFontStyle)
            ' A stored vbButtonText colour is shown in the dialog as black.
            If TOCFontSets.FontForeColor = vbButtonText Then
                .Color = System.Drawing.Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3))
            Else
                .Color = System.Drawing.Color.FromArgb(GetRGB(TOCFontSets.FontForeColor, 1), GetRGB(TOCFontSets.FontForeColor, 2), GetRGB(TOCFontSets.FontForeColor, 3))
            End If
        End With
        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            With FontDialog1
                TOCFontSets.FontName = .Font.Name
                ' Rounded to whole points, as in FontDiagButton_Click.
                TOCFontSets.FontSize = CInt(.Font.Size)
                TOCFontSets.FontBold = .Font.Bold
                TOCFontSets.FontItalic = .Font.Italic
                TOCFontSets.FontUnderLine = .Font.Underline
                TOCFontSets.FontStrikeOut = .Font.Strikeout
                TOCFontSets.FontForeColor = RGB(CInt(.Color.R), CInt(.Color.G), CInt(.Color.B))
            End With
            UpdateTOCFontLabelText()
        End If
    End Sub

    ''' <summary>
    ''' Applies the TOC font and colour to its sample label. TOC body alignment has no buttons, so
    ''' there is nothing else to sync.
    ''' </summary>
    Private Sub UpdateTOCFontLabelText()
        Dim MyFontStyle As FontStyle
        With TOCFontSets
            If .FontBold Then MyFontStyle = MyFontStyle Or FontStyle.Bold
            If .FontItalic Then MyFontStyle = MyFontStyle Or FontStyle.Italic
            If .FontUnderLine Then MyFontStyle = MyFontStyle Or FontStyle.Underline
            If .FontStrikeOut Then MyFontStyle = MyFontStyle Or FontStyle.Strikeout

            Dim TmpFont As New Font(.FontName, CSng(.FontSize), MyFontStyle)
            TOCFontLabel.Font = TmpFont
            TOCFontLabel.ForeColor = System.Drawing.Color.FromArgb(GetRGB(.FontForeColor, 1), GetRGB(.FontForeColor, 2), GetRGB(.FontForeColor, 3))
        End With
    End Sub

    ''' <summary>
    ''' Same as the TOC label update, plus syncing the header-line alignment buttons.
    ''' </summary>
    Private Sub UpdateTOCHFontLabelText()
        Dim MyFontStyle As FontStyle
        With TOCHFontSets
            If .FontBold Then MyFontStyle = MyFontStyle Or FontStyle.Bold
            If .FontItalic Then MyFontStyle = MyFontStyle Or FontStyle.Italic
            If .FontUnderLine Then MyFontStyle = MyFontStyle Or FontStyle.Underline
            If .FontStrikeOut Then MyFontStyle = MyFontStyle Or FontStyle.Strikeout

            Dim TmpFont As New Font(.FontName, CSng(.FontSize), MyFontStyle)
            TOCHFontLabel.Font = TmpFont
            TOCHFontLabel.ForeColor = System.Drawing.Color.FromArgb(GetRGB(.FontForeColor, 1), GetRGB(.FontForeColor, 2), GetRGB(.FontForeColor, 3))
            UpdateTOCHParaAlignmentButtons(.Alignment)
        End With
    End Sub

    ''' <summary>
    ''' Mirrors UpdateParaAlignmentButtons for the header-line buttons, with the same
    ''' value-to-button mapping.
    ''' </summary>
    Private Sub UpdateTOCHParaAlignmentButtons(ByVal flags As Integer)
        TOCHLeftToolStripButton.CheckState = CheckState.Unchecked
        TOCHCenterToolStripButton.CheckState = CheckState.Unchecked
        TOCHRightToolStripButton.CheckState = CheckState.Unchecked
        TOCHJustifyToolStripButton.CheckState = CheckState.Unchecked

        Select Case flags
            Case 1024
                TOCHLeftToolStripButton.CheckState = CheckState.Checked
            Case 1
                TOCHCenterToolStripButton.CheckState = CheckState.Checked
            Case 2
                TOCHRightToolStripButton.CheckState = CheckState.Checked
            Case 2048
                TOCHJustifyToolStripButton.CheckState = CheckState.Checked
            Case 1032
                TOCHLeftToolStripButton.CheckState = CheckState.Checked
            Case 9
                TOCHCenterToolStripButton.CheckState = CheckState.Checked
            Case 10
                TOCHRightToolStripButton.CheckState = CheckState.Checked
            Case 2056
                TOCHJustifyToolStripButton.CheckState = CheckState.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Header-line counterpart of TOCFontDiagButton_Click, refreshing TOCHFontLabel and its
    ''' alignment buttons on OK.
    ''' </summary>
    Private Sub TOCHFontDiagButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOCHFontDiagButton.Click
        Dim MyFontStyle As FontStyle
        With FontDialog1
            .ShowColor = True
            If TOCHFontSets.FontBold Then MyFontStyle = MyFontStyle Or FontStyle.Bold
            If TOCHFontSets.FontItalic Then MyFontStyle = MyFontStyle Or FontStyle.Italic
            If TOCHFontSets.FontUnderLine Then MyFontStyle = MyFontStyle Or FontStyle.Underline
            If TOCHFontSets.FontStrikeOut Then MyFontStyle = MyFontStyle Or FontStyle.Strikeout
            .Font = New Font(TOCHFontSets.FontName, CSng(TOCHFontSets.FontSize), MyFontStyle)
            If TOCHFontSets.FontForeColor = vbButtonText Then
                .Color = System.Drawing.Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3))
            Else
                .Color = System.Drawing.Color.FromArgb(GetRGB(TOCHFontSets.FontForeColor, 1), GetRGB(TOCHFontSets.FontForeColor, 2), GetRGB(TOCHFontSets.FontForeColor, 3))
            End If
        End With
        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            With FontDialog1
                TOCHFontSets.FontName = .Font.Name
                TOCHFontSets.FontSize = CInt(.Font.Size)
                TOCHFontSets.FontBold = .Font.Bold
                TOCHFontSets.FontItalic = .Font.Italic
                TOCHFontSets.FontUnderLine = .Font.Underline
                TOCHFontSets.FontStrikeOut = .Font.Strikeout
                TOCHFontSets.FontForeColor = RGB(CInt(.Color.R), CInt(.Color.G), CInt(.Color.B))
            End With
            UpdateTOCHFontLabelText()
        End If
    End Sub

    ''' <summary>
    ''' Stores the header alignment on every click, even when the button is already checked; there
    ''' is no preview to rebuild.
    ''' </summary>
    Private Sub TOCHLeftToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOCHLeftToolStripButton.Click
        TOCHFontSets.Alignment = 1024
        TOCHLeftToolStripButton.CheckState = CheckState.Checked
        TOCHCenterToolStripButton.CheckState = CheckState.Unchecked
        TOCHRightToolStripButton.CheckState = CheckState.Unchecked
        TOCHJustifyToolStripButton.CheckState = CheckState.Unchecked
    End Sub

    ''' <summary>
    ''' Stores 1, the centred value PopulateInsSecCheckedListBox gives the header by default.
    ''' </summary>
    Private Sub TOCHCenterToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOCHCenterToolStripButton.Click
        TOCHFontSets.Alignment = 1
        TOCHLeftToolStripButton.CheckState = CheckState.Unchecked
        TOCHCenterToolStripButton.CheckState = CheckState.Checked
        TOCHRightToolStripButton.CheckState = CheckState.Unchecked
        TOCHJustifyToolStripButton.CheckState = CheckState.Unchecked
    End Sub

    Private Sub TOCHRightToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOCHRightToolStripButton.Click
        TOCHFontSets.Alignment = 2
        TOCHLeftToolStripButton.CheckState = CheckState.Unchecked
        TOCHCenterToolStripButton.CheckState = CheckState.Unchecked
        TOCHRightToolStripButton.CheckState = CheckState.Checked
        TOCHJustifyToolStripButton.CheckState = CheckState.Unchecked
    End Sub

    Private Sub TOCHJustifyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOCHJustifyToolStripButton.Click
        TOCHFontSets.Alignment = 2048
        TOCHLeftToolStripButton.CheckState = CheckState.Unchecked
        TOCHCenterToolStripButton.CheckState = CheckState.Unchecked
        TOCHRightToolStripButton.CheckState = CheckState.Unchecked
        TOCHJustifyToolStripButton.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' Reads every setting back from m_StyleFilePath in the layout SaveStyle writes. It then syncs
    ''' the list check boxes, rebuilds the preview, names the tab after the file and shows the
    ''' preview panel. Each key is read with an empty default, and CInt or CBool of an empty string
    ''' throws, so every key must exist in the file.
    ''' </summary>
    Private Sub LoadFontSetsFromFile()
        Dim SectionName As String = String.Empty
        Dim FontSets As clsFontSettings = Nothing

        For i As Integer = 0 To 5
            Select Case i
                Case 0 : SectionName = "Section" : FontSets = SecFontSets
                Case 1 : SectionName = "Question Header" : FontSets = QTitleFontSets
                Case 2 : SectionName = "Question Text" : FontSets = QTextFontSets
                Case 3 : SectionName = "Answer" : FontSets = AnsFontSets
                Case 4 : SectionName = "TOC" : FontSets = TOCFontSets
                Case 5 : SectionName = "TOC_HEADER" : FontSets = TOCHFontSets
            End Select


            ' Fills the existing objects in place instead of creating new ones, using the same
            ' section names and order as SaveStyle.
            FontSets.Alignment = CInt(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Align", "")))
            FontSets.Show = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Show", "")))
            FontSets.Ignore = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Ignore", "")))
            FontSets.FontName = Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Font", ""))
            FontSets.FontSize = CInt(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Size", "")))
            FontSets.FontBold = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Bold", "")))
            FontSets.FontItalic = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Italic", "")))
            FontSets.FontUnderLine = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "ULine", "")))
            FontSets.FontStrikeOut = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "Strike", "")))
            FontSets.FontForeColor = CInt(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "TextColor", "")))
            FontSets.FontBackColor = CInt(Trim(INIAcc.INIRead(m_StyleFilePath, SectionName, "BackColor", "")))
        Next

        ' Setting these controls raises their change handlers. If the TOC box changes, its handler
        ' rewrites both TOC Show flags just read above; the HTML button toggles the HTML options
        ' group.
        PageBreaksComboBox.SelectedIndex = CInt(Trim(INIAcc.INIRead(m_StyleFilePath, "Other", "PageBreaks", "")))
        IncTOCCheckBox.Checked = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, "Other", "TOC", "")))
        AllQRadioButton.Checked = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, "Other", "ALL", "")))
        HTMLRadioButton.Checked = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, "Other", "HTML", "")))
        FramesRadioButton.Checked = CBool(Trim(INIAcc.INIRead(m_StyleFilePath, "Other", "Frames", "")))

        ' The tab title shows the style file's name instead of "New Plan Style".
        TabControl1.TabPages.Item(0).Title = System.IO.Path.GetFileName(m_StyleFilePath)

        ' Must come before UpdatePreview, because the preview reads the check boxes, not the Show
        ' flags just loaded.
        UpdateInsSecCheckedListBox()
        UpdatePreview()

        PreviewGroupBox.Visible = True
        OtherSetsGroupBox.Visible = False

        OptionsButton.Text = "Options"
    End Sub

    ''' <summary>
    ''' Copies each part's Show flag to its list check box, then reselects the first entry.
    ''' </summary>
    Private Sub UpdateInsSecCheckedListBox()
        Dim FontSets As clsFontSettings = Nothing

        For i As Integer = 0 To 3
            Select Case i
                Case 0 : FontSets = SecFontSets
                Case 1 : FontSets = QTitleFontSets
                Case 2 : FontSets = QTextFontSets
                Case 3 : FontSets = AnsFontSets
            End Select
            If FontSets.Show Then
                InsSecCheckedListBox.SetItemChecked(i, True)
            Else
                InsSecCheckedListBox.SetItemChecked(i, False)
            End If
        Next
        ' Passing through -1 forces a selection change even when entry 0 was already selected, so
        ' the handler runs and refreshes FontLabel and the alignment buttons from the loaded
        ' values. The handler's guard skips the -1 pass itself.
        InsSecCheckedListBox.SelectedIndex = -1
        InsSecCheckedListBox.SelectedIndex = 0
    End Sub

End Class

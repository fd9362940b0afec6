Imports SubSystems.TE
Public Class clsTernQ

#Region "Private Members"
    ''' <summary>
    ''' Every Init, Populate and Update method reads its controls and the QTern editor through this
    ''' form, so ParentForm must be set before any of them is called, or the first access throws a
    ''' NullReferenceException.
    ''' </summary>
    Private m_ParentForm As frmMain
    ''' <summary>
    ''' Written only by UpdateStyleComboBox: the matched combo item's text, or an empty string when
    ''' the style name was not found.
    ''' </summary>
    Private m_CurStyleItem As String
    ''' <summary>
    ''' Input for UpdateFontComboBox; callers set TypeFace to the face at the cursor before calling
    ''' it.
    ''' </summary>
    Private m_TypeFace As String = String.Empty
    ''' <summary>
    ''' Input for UpdateSizeComboBox, compared against the integer items added by InitTernToolBar.
    ''' </summary>
    Private m_FontSize As Integer
    ''' <summary>
    ''' Style bit mask read by UpdateFontStyleButtons; per its case comments, 1 is underline, 2
    ''' bold, 4 italic and 8 strike, so 7 means bold, italic and underline together.
    ''' </summary>
    Private m_FontStyle As Integer
    ''' <summary>
    ''' Output of UpdateFontStyleButtons: the same style as a System.Drawing.FontStyle, so a font
    ''' dialog can start from the current formatting.
    ''' </summary>
    Private m_FontStyleForFontDiag As System.Drawing.FontStyle
    ''' <summary>
    ''' Output of UpdateParaAlignmentButtons, reduced to one of 0, 1, 2, 1024 or 2048.
    ''' </summary>
    Private m_ParaAlignment As Integer
    ''' <summary>
    ''' Input for UpdateParaAlignmentButtons; the whole value is matched, not single bits.
    ''' </summary>
    Private m_flags As Integer
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Write-only: the form can be handed in but not read back through this class.
    ''' </summary>
    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal value As frmMain)
            m_ParentForm = value
        End Set
    End Property

    ReadOnly Property CurStyleItem() As String
        Get
            Return m_CurStyleItem
        End Get
    End Property

    Public Property TypeFace() As String
        Get
            Return m_TypeFace
        End Get
        Set(ByVal value As String)
            m_TypeFace = value
        End Set
    End Property

    Public Property FontSize() As Integer
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Integer)
            m_FontSize = value
        End Set
    End Property

    Public Property FontStyle() As Integer
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As Integer)
            m_FontStyle = value
        End Set
    End Property

    Public ReadOnly Property FontStyleForFontDiag() As System.Drawing.FontStyle
        Get
            Return m_FontStyleForFontDiag
        End Get
    End Property

    Public Property flags() As Integer
        Get
            Return m_flags
        End Get
        Set(ByVal value As Integer)
            m_flags = value
        End Set
    End Property

    ReadOnly Property ParaAlignment() As Integer
        Get
            Return m_ParaAlignment
        End Get
    End Property
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Builds a new editor control each call, sets undo, demo, view and colour options, and returns
    ''' it docked to fill; the caller must add it to a container, since nothing here does.
    ''' </summary>
    Public Function CreateQTern() As Tern
        Dim axTernOt As Tern = New Tern()
        ' The current directory is process-wide, so after this call every relative path opened
        ' anywhere in the application resolves against the startup folder.
        System.IO.Directory.SetCurrentDirectory(System.Windows.Forms.Application.StartupPath)

        axTernOt.TabStop = False
        axTernOt.TerSetFlags2(True, 512) 'TFLAG2_NO_MULTILEVEL_UNDO
        If IsDemoVersion Then
            axTernOt.TerSetFlags(True, 2097152) '- TFLAG_DEMO(1048576*2)
        End If
        axTernOt.FittedView = True
        ' Only the background colour depends on gbProdType; all other settings are the same for
        ' both product types.
        If gbProdType = ProductType.MP Then
            axTernOt.BackColor = Color.AliceBlue
        Else
            axTernOt.BackColor = Color.LightGoldenrodYellow
        End If
        ' Fill docking makes the editor take all free space of whatever container the caller adds
        ' it to.
        axTernOt.Dock = DockStyle.Fill

        Return axTernOt
    End Function

    Public Sub InitTernToolBar()
        ' The installed font families, in the order the system returns them; that order becomes
        ' the combo order.
        Dim font_families() As System.Drawing.FontFamily = System.Drawing.FontFamily.Families
        Dim i As Integer

        ' Add font names to the font combo box.
        m_ParentForm.QFontToolStripComboBox.Items.Clear()
        For i = 0 To font_families.Length - 1
            m_ParentForm.QFontToolStripComboBox.Items.Add(font_families(i).Name)
        Next i

        ' Add sizes to the size combo box.
        m_ParentForm.QSizeToolStripComboBox.Items.Clear()
        ' Builds the size list 8–12, then 14–28 in steps of 2, then 36, 48, 72: sixteen integer
        ' items in all, which UpdateSizeComboBox later compares against.
        For i = 8 To 12
            m_ParentForm.QSizeToolStripComboBox.Items.Add(i)
        Next i
        For i = 14 To 28 Step 2
            m_ParentForm.QSizeToolStripComboBox.Items.Add(i)
        Next i
        m_ParentForm.QSizeToolStripComboBox.Items.Add(36)
        m_ParentForm.QSizeToolStripComboBox.Items.Add(48)
        m_ParentForm.QSizeToolStripComboBox.Items.Add(72)

        ' Index 0 is size 8, so the size box shows 8 until UpdateSizeComboBox runs.
        m_ParentForm.QSizeToolStripComboBox.SelectedIndex = 0
    End Sub

    Public Sub PopulateStyleComboBox()
        Dim i As Integer
        Dim StyleName As String = String.Empty
        m_ParentForm.QStyleToolStripComboBox.Items.Clear()
        ' The count from TerGetParam(4) is used as the number of style ids, read fresh on each
        ' call, so calling this again after styles change rebuilds the list.
        Dim numstyles As Integer = m_ParentForm.QTern.TerGetParam(4)

        ' Ids run from 0 to numstyles - 1, so combo position i holds style i; a count of 0 or less
        ' leaves the box empty.
        For i = 0 To numstyles - 1
            Dim flags As Integer
            ' The code relies on TerGetStyleInfo writing the name for id i into StyleName before
            ' it is added.
            m_ParentForm.QTern.TerGetStyleInfo(i, StyleName, flags)
            m_ParentForm.QStyleToolStripComboBox.Items.Add(StyleName)
        Next
    End Sub

    ''' <summary>
    ''' Swaps the begin point and the end point as whole points, X with X and Y with Y:
    ''' (10,20)-(5,3) becomes (5,3)-(10,20); the callers' variables change because all four are
    ''' ByRef.
    ''' </summary>
    Public Sub SwapCoordinates(ByRef pBeginX As Integer, ByRef pBeginY As Integer, _
     ByRef pEndX As Integer, ByRef pEndY As Integer)
        Dim temp As Integer
        temp = pBeginX : pBeginX = pEndX : pEndX = temp
        temp = pBeginY : pBeginY = pEndY : pEndY = temp
    End Sub

    Public Sub UpdateStyleComboBox(ByVal StyleId As Integer)
        Dim i As Integer
        Dim StyleName As String = String.Empty
        Dim flags As Integer
        Dim objTemp As Object

        ' Only the name is used for matching, so the combo is searched by text, not by the id's
        ' position.
        m_ParentForm.QTern.TerGetStyleInfo(StyleId, StyleName, flags)
        ' Try to find the item in the combo box.
        For i = 0 To m_ParentForm.QStyleToolStripComboBox.Items.Count - 1
            ' Both sides are upper-cased, so "heading 1" matches "Heading 1".
            objTemp = UCase(m_ParentForm.QStyleToolStripComboBox.Items(i))
            If objTemp = UCase(StyleName) Then Exit For
        Next i

        ' Exit For leaves i at the match; with no match the loop ends with i equal to Count, which
        ' is how the two cases are told apart. With items "Normal" and "Heading 1" and name
        ' "HEADING 1", i stops at 1.
        If i < m_ParentForm.QStyleToolStripComboBox.Items.Count Then
            ' We found the item.
            m_ParentForm.QStyleToolStripComboBox.SelectedIndex = i
            ' Read back from SelectedItem, so CurStyleItem keeps the combo's own casing rather
            ' than the casing of the name that was looked up.
            m_CurStyleItem = CStr(m_ParentForm.QStyleToolStripComboBox.SelectedItem)
        Else
            ' We didn't find the item.
            m_ParentForm.QStyleToolStripComboBox.SelectedIndex = -1
            m_CurStyleItem = String.Empty
        End If
    End Sub

    Public Sub UpdateFontComboBox()
        Dim i As Integer
        Dim objTemp As Object
        ' Try to find the item in the combo box.
        For i = 0 To m_ParentForm.QFontToolStripComboBox.Items.Count - 1
            ' Same case-insensitive search as UpdateStyleComboBox, against m_TypeFace, which must
            ' be set first.
            objTemp = UCase(m_ParentForm.QFontToolStripComboBox.Items(i))
            If objTemp = UCase(m_TypeFace) Then Exit For
        Next i

        ' When no item matches, i equals Count and the selection is cleared, leaving the box
        ' without a selected font.
        If i < m_ParentForm.QFontToolStripComboBox.Items.Count Then
            ' We found the item.
            m_ParentForm.QFontToolStripComboBox.SelectedIndex = i
        Else
            ' We didn't find the item.
            m_ParentForm.QFontToolStripComboBox.SelectedIndex = -1
        End If
    End Sub

    Public Sub UpdateSizeComboBox()
        Dim i As Integer
        ' Try to find the item in the combo box.
        For i = 0 To m_ParentForm.QSizeToolStripComboBox.Items.Count - 1
            ' The items are boxed Integers from InitTernToolBar, so this compares numbers, not
            ' text; if the list were empty, i would equal Count at once and the not-found branch
            ' would run.
            If m_ParentForm.QSizeToolStripComboBox.Items.Item(i) = m_FontSize Then Exit For
        Next i

        If i < m_ParentForm.QSizeToolStripComboBox.Items.Count Then
            ' We found the item.
            m_ParentForm.QSizeToolStripComboBox.SelectedIndex = i
        Else
            ' We didn't find the item.
            m_ParentForm.QSizeToolStripComboBox.SelectedIndex = -1
            ' A size outside the list still shows: for size 13, no item matches, the selection is
            ' cleared and the text "13" is written into the box.
            m_ParentForm.QSizeToolStripComboBox.Text = CStr(m_FontSize)
        End If
    End Sub

    ''' <summary>
    ''' Resets all three buttons and the dialog style to plain, then sets the ones m_FontStyle calls
    ''' for, so no check mark carries over from a previous call.
    ''' </summary>
    Public Sub UpdateFontStyleButtons()
        m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Clear this temporary variable which is used to initialize the Font dialogbox
        m_FontStyleForFontDiag = System.Drawing.FontStyle.Regular

        ' Each exact value has its own case; any value not listed, including 0, leaves all three
        ' buttons unchecked and the dialog style Regular.
        Select Case m_FontStyle
            Case 2 'BOLD
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold
            Case 4 'ITALIC
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic
            Case 5 'ITALIC | UNDERLINE
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline
            Case 3 'BOLD | UNDERLINE
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline
            Case 10 'BOLD | STRIKE
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Strikeout
            Case 11 'BOLD | UNDERLINE | STRIKE
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 6 'BOLD | ITALIC
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic
            Case 7 'BOLD | ITALIC | UNDERLINE
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline
            Case 13 'ITALIC | UNDERLINE | STRIKE
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 12 'ITALIC | STRIKE
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Strikeout
            Case 14 'BOLD | ITALIC | STRIKE
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Strikeout
            Case 15 'BOLD | ITALIC | UNDERLINE | STRIKE
                m_ParentForm.QBoldToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QItalicToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 1 'UNDERLINE
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Underline
            Case 9 'UNDERLINE | STRIKE
                m_ParentForm.QUnderlineToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            ' There is no strike button, so strike shows only in FontStyleForFontDiag; for 8 every
            ' button stays unchecked.
            Case 8 'STRIKE
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Strikeout
        End Select
    End Sub

    ''' <summary>
    ''' Clears the four alignment buttons and ParaAlignment, then checks at most one button from
    ''' m_flags.
    ''' </summary>
    Public Sub UpdateParaAlignmentButtons()
        m_ParentForm.QLeftToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        m_ParentForm.QCenterToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        m_ParentForm.QRightToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        m_ParentForm.QJustifyToolStripButton.CheckState = System.Windows.Forms.CheckState.Unchecked
        m_ParaAlignment = 0
        ' Each listed value selects one button: 1024 left, 1 center, 2 right, 2048 justify; any
        ' other value leaves all four unchecked and ParaAlignment 0.
        Select Case m_flags
            Case 1024
                m_ParentForm.QLeftToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 1024
            Case 1
                m_ParentForm.QCenterToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 1
            Case 2
                m_ParentForm.QRightToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 2
            Case 2048
                m_ParentForm.QJustifyToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 2048
            ' 1032 is 1024 + 8; the same +8 form follows for 9, 10 and 2056, and each is reduced
            ' to its base value so ParaAlignment stays one of the four.
            Case 1032
                m_ParentForm.QLeftToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 1024
            Case 9
                m_ParentForm.QCenterToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 1
            Case 10
                m_ParentForm.QRightToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 2
            Case 2056
                m_ParentForm.QJustifyToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
                m_ParaAlignment = 2048
        End Select
    End Sub

    'Highlight the Bullets and numering button
    Public Sub UpdateNumBulletButtons(ByVal start As Integer, ByVal symbol As Integer, ByVal IsBullet As Boolean)
        'Un-Check all the numbering and bullet buttons
        m_ParentForm.NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
        ' The menu item, the toolbar button and the context menu item for each of numbering and
        ' bullets are all cleared first, so with start and symbol both 0 or less all six stay
        ' unchecked whatever IsBullet is.
        m_ParentForm.BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
        m_ParentForm.QNumberingToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.QBulletsToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.QNumberingContextMenuItem.CheckState = CheckState.Unchecked
        m_ParentForm.QBulletsContextMenuItem.CheckState = CheckState.Unchecked
        ' Set the Bullets button and the Numbering button on the ribbon group based
        ' on the post numbering table entry
        If (start > 0 Or symbol > 0) Then
            ' When start or symbol is above 0, IsBullet picks which of the two sets of menu item,
            ' toolbar button and context menu item gets checked; the other set stays unchecked, so
            ' bullets and numbering are never checked together.
            If (IsBullet) Then
                'Current item is a bullet.
                m_ParentForm.NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
                m_ParentForm.BulletsToolStripMenuItem.CheckState = CheckState.Checked
                m_ParentForm.QNumberingToolStripButton.CheckState = CheckState.Unchecked
                m_ParentForm.QBulletsToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.QNumberingContextMenuItem.CheckState = CheckState.Unchecked
                m_ParentForm.QBulletsContextMenuItem.CheckState = CheckState.Checked
            Else
                'Current item is an automatic number
                m_ParentForm.NumberingToolStripMenuItem.CheckState = CheckState.Checked
                m_ParentForm.BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
                m_ParentForm.QNumberingToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.QBulletsToolStripButton.CheckState = CheckState.Unchecked
                m_ParentForm.QNumberingContextMenuItem.CheckState = CheckState.Checked
                m_ParentForm.QBulletsContextMenuItem.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub
#End Region
End Class

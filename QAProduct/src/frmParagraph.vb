''' <summary>
''' Paragraph dialog for the editors of frmMain. The caller seeds the alignment and the four spacing
''' values read from the editor and, after OK, applies them all back. The alignment values are the
''' editor's paragraph flags that clsTern reports: 1024 left, 1 centre, 2 right, 2048 justify. The
''' spacing values stay in the editor's own units.
''' </summary>
Public Class frmParagraph

    Private ReadOnly m_AlignFlags() As Integer = {1024, 1, 2, 2048}

    Public Property ParaAlignment() As Integer
        Get
            Return m_AlignFlags(AlignmentComboBox.SelectedIndex)
        End Get
        Set(ByVal value As Integer)
            AlignmentComboBox.SelectedIndex = Math.Max(0, Array.IndexOf(m_AlignFlags, value))
        End Set
    End Property

    Public Property SpaceBefore() As Integer
        Get
            Return CInt(SpaceBeforeNumericUpDown.Value)
        End Get
        Set(ByVal value As Integer)
            SpaceBeforeNumericUpDown.Value = value
        End Set
    End Property

    Public Property SpaceAfter() As Integer
        Get
            Return CInt(SpaceAfterNumericUpDown.Value)
        End Get
        Set(ByVal value As Integer)
            SpaceAfterNumericUpDown.Value = value
        End Set
    End Property

    Public Property SpaceBetween() As Integer
        Get
            Return CInt(SpaceBetweenNumericUpDown.Value)
        End Get
        Set(ByVal value As Integer)
            SpaceBetweenNumericUpDown.Value = value
        End Set
    End Property

    Public Property LineSpacing() As Integer
        Get
            Return CInt(LineSpacingNumericUpDown.Value)
        End Get
        Set(ByVal value As Integer)
            LineSpacingNumericUpDown.Value = value
        End Set
    End Property

End Class

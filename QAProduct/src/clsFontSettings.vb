''' <summary>
''' Plain settings bag: each property below only reads or writes its own backing field, with no
''' checks, defaults or saving, so any range or meaning for a value is left to the code that uses
''' it.
''' </summary>
Public Class clsFontSettings

    ''' <summary>
    ''' Alignment is kept as a raw integer; no mapping to an alignment type is made here.
    ''' </summary>
    Public Property Alignment() As Integer
        Get
            Return m_Alignment
        End Get
        Set(ByVal value As Integer)
            m_Alignment = value
        End Set
    End Property
    ''' <summary>
    ''' Show and Ignore are independent flags; nothing here keeps them consistent with each other.
    ''' </summary>
    Public Property Show() As Boolean
        Get
            Return m_Show
        End Get
        Set(ByVal value As Boolean)
            m_Show = value
        End Set
    End Property
    Public Property Ignore() As Boolean
        Get
            Return m_Ignore
        End Get
        Set(ByVal value As Boolean)
            m_Ignore = value
        End Set
    End Property
    ''' <summary>
    ''' FontName stays Nothing until set, since its field has no initializer; the numeric and
    ''' Boolean settings start at 0 and False.
    ''' </summary>
    Public Property FontName() As String
        Get
            Return m_FontName
        End Get
        Set(ByVal value As String)
            m_FontName = value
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
    Public Property FontBold() As Boolean
        Get
            Return m_FontBold
        End Get
        Set(ByVal value As Boolean)
            m_FontBold = value
        End Set
    End Property
    Public Property FontItalic() As Boolean
        Get
            Return m_FontItalic
        End Get
        Set(ByVal value As Boolean)
            m_FontItalic = value
        End Set
    End Property
    Public Property FontUnderLine() As Boolean
        Get
            Return m_FontUnderLine
        End Get
        Set(ByVal value As Boolean)
            m_FontUnderLine = value
        End Set
    End Property
    Public Property FontStrikeOut() As Boolean
        Get
            Return m_FontStrikeOut
        End Get
        Set(ByVal value As Boolean)
            m_FontStrikeOut = value
        End Set
    End Property
    ''' <summary>
    ''' Both colours are plain integers; the class does no conversion to or from a Color value, so
    ''' the encoding is whatever the caller stores.
    ''' </summary>
    Public Property FontForeColor() As Integer
        Get
            Return m_FontForeColor
        End Get
        Set(ByVal value As Integer)
            m_FontForeColor = value
        End Set
    End Property
    Public Property FontBackColor() As Integer
        Get
            Return m_FontBackColor
        End Get
        Set(ByVal value As Integer)
            m_FontBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields, one per property; all access goes through the properties above.
    ''' </summary>
    Private m_Alignment As Integer
    Private m_Show As Boolean
    Private m_Ignore As Boolean
    Private m_FontName As String
    Private m_FontSize As Integer
    Private m_FontBold As Boolean
    Private m_FontItalic As Boolean
    Private m_FontUnderLine As Boolean
    Private m_FontStrikeOut As Boolean
    Private m_FontForeColor As Integer
    Private m_FontBackColor As Integer

End Class

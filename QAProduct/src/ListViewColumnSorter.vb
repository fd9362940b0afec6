''' <summary>
''' Orders ListView rows by the text of one column. Numbers compare as numbers and dates as dates,
''' so the Size and Date Created columns of the report lists sort by value (the oldest report copies
''' are the ones deleted first); other text compares without regard to case.
''' </summary>
Public Class ListViewColumnSorter
    Implements System.Collections.IComparer

    Private m_SortColumn As Integer = 0
    Private m_SortOrder As SortOrder = SortOrder.None

    Public Property SortColumn() As Integer
        Get
            Return m_SortColumn
        End Get
        Set(ByVal value As Integer)
            m_SortColumn = value
        End Set
    End Property

    ''' <summary>
    ''' None leaves the rows in the order they were added.
    ''' </summary>
    Public Property SortOrder() As SortOrder
        Get
            Return m_SortOrder
        End Get
        Set(ByVal value As SortOrder)
            m_SortOrder = value
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim TextX As String = CType(x, ListViewItem).SubItems(m_SortColumn).Text
        Dim TextY As String = CType(y, ListViewItem).SubItems(m_SortColumn).Text
        Dim NumX, NumY As Double
        Dim DateX, DateY As Date
        Dim Result As Integer

        If Double.TryParse(TextX, NumX) AndAlso Double.TryParse(TextY, NumY) Then
            Result = NumX.CompareTo(NumY)
        ElseIf Date.TryParse(TextX, DateX) AndAlso Date.TryParse(TextY, DateY) Then
            Result = DateX.CompareTo(DateY)
        Else
            Result = String.Compare(TextX, TextY, True)
        End If

        If m_SortOrder = SortOrder.Ascending Then
            Return Result
        ElseIf m_SortOrder = SortOrder.Descending Then
            Return -Result
        End If
        Return 0
    End Function

End Class

''' <summary>
''' Sorts the file list by one column. Setting the same column again reverses the order, and a new
''' column starts ascending. Order None, set by Up and Down, leaves the rows where they are.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Public Enum ComparerMode
        [String]
        [Integer]
        DateTime
    End Enum

    Private _Column As Integer = 0
    Private _Order As SortOrder = SortOrder.Ascending
    Private _SortMode As ComparerMode = ComparerMode.String
    ' The row order that Order None keeps: taken from the list when a sort meets a row it lacks,
    ' before the sort has moved any row.
    Private _Positions As Dictionary(Of Object, Integer)

    Public Property Column() As Integer
        Get
            Return _Column
        End Get
        Set(ByVal Value As Integer)
            If _Column = Value AndAlso _Order = SortOrder.Ascending Then
                _Order = SortOrder.Descending
            Else
                _Order = SortOrder.Ascending
            End If
            _Column = Value
        End Set
    End Property

    Public Property Order() As SortOrder
        Get
            Return _Order
        End Get
        Set(ByVal Value As SortOrder)
            _Order = Value
            _Positions = Nothing
        End Set
    End Property

    Public Property SortMode() As ComparerMode
        Get
            Return _SortMode
        End Get
        Set(ByVal Value As ComparerMode)
            _SortMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer compares the number in "1,234 KB" and DateTime compares dates. Blank cells come
    ''' first.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim strX As String = CType(x, ListViewItem).SubItems(_Column).Text
        Dim strY As String = CType(y, ListViewItem).SubItems(_Column).Text
        Dim intResult As Integer

        If _Order = SortOrder.None Then
            If _Positions Is Nothing OrElse Not (_Positions.ContainsKey(x) AndAlso _Positions.ContainsKey(y)) Then
                _Positions = New Dictionary(Of Object, Integer)
                For Each item As ListViewItem In CType(x, ListViewItem).ListView.Items
                    _Positions(item) = _Positions.Count
                Next
            End If
            Return _Positions(x).CompareTo(_Positions(y))
        End If

        If strX = "" OrElse strY = "" Then
            intResult = (strY = "").CompareTo(strX = "")
        ElseIf _SortMode = ComparerMode.Integer Then
            intResult = GetNumber(strX).CompareTo(GetNumber(strY))
        ElseIf _SortMode = ComparerMode.DateTime Then
            intResult = Date.Compare(CDate(strX), CDate(strY))
        Else
            intResult = String.Compare(strX, strY)
        End If

        If _Order = SortOrder.Descending Then
            intResult = -intResult
        End If
        Return intResult
    End Function

    Private Shared Function GetNumber(ByVal strValue As String) As Long
        Return Long.Parse(strValue.Split(" "c)(0), Globalization.NumberStyles.AllowThousands)
    End Function

End Class

''' <summary>
''' Orders ListView items by the text of one sub-item column, as an IComparer that can be
''' reconfigured between sorts. The column, direction and data type set through the properties are
''' read on each Compare call. The data type decides whether the text is parsed as dates, read as
''' numbers through Val, or compared case-insensitively. A failed parse falls back to the
''' case-insensitive text comparison.
''' </summary>
Public Class ListViewColumnSorter

    Implements IComparer
    Private Col As Integer
    Private order As Windows.Forms.SortOrder
    Private DataType As String = ""
    Private ObjCompare As Collections.CaseInsensitiveComparer


    Public Sub New()
        Col = 0
        order = Windows.Forms.SortOrder.Ascending
        ObjCompare = New Collections.CaseInsensitiveComparer()
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As Windows.Forms.SortOrder)
        Col = column
        Me.order = order
        ObjCompare = New Collections.CaseInsensitiveComparer()
    End Sub


    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements Collections.IComparer.Compare
        Dim result As Integer

        Dim X_Data As DateTime
        Dim Y_Data As DateTime

        result = -1

        Try
            Select Case DataType
                Case "DATE"
                    X_Data = Date.Parse(CType(x, ListViewItem).SubItems(Col).Text)
                    Y_Data = Date.Parse(CType(y, ListViewItem).SubItems(Col).Text)

                    result = DateTime.Compare(X_Data, Y_Data)
                Case "NUMBER"
                    ' Val reads only the leading numeric part and never throws, so "12abc" counts
                    ' as 12 and "abc" as 0 rather than reaching the fallback.
                    result = Val(CType(x, ListViewItem).SubItems(Col).Text).CompareTo(Val(CType(y, ListViewItem).SubItems(Col).Text))
                Case "TEXT", ""
                    result = ObjCompare.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
            End Select
        Catch ex As Exception

            ' A failed Date.Parse ends up here, so that pair is compared as plain text. If Col is
            ' outside an item's sub-items, the same lookup fails again and the exception escapes.
            result = ObjCompare.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)

        End Try


        ' Descending only flips the sign, e.g. 1 becomes -1; SortOrder.None keeps ascending
        ' results.
        If order = Windows.Forms.SortOrder.Descending Then
            result = result * -1
        End If
        Return result
    End Function

    Public Property SortColumn() As Integer
        Get
            Return Col
        End Get
        Set(ByVal value As Integer)
            Col = value
        End Set
    End Property

    Public Property SortOrder() As Windows.Forms.SortOrder
        Get
            Return order
        End Get
        Set(ByVal value As Windows.Forms.SortOrder)
            order = value
        End Set
    End Property

    Public Property SortDataType() As String
        Get
            Return DataType
        End Get
        Set(ByVal value As String)
            ' Matching ignores case, so "date" is stored as "DATE"; anything else, including
            ' Nothing, becomes "" and sorts as text.
            If UCase(value) = "DATE" Or UCase(value) = "NUMBER" Or UCase(value) = "TEXT" Then
                DataType = UCase(value)
            Else
                DataType = ""
            End If
        End Set
    End Property

End Class

''' <summary>
''' This class is an implementation of the 'IComparer' interface. And Also does the logic needed
''' for displaying lists sorted by column.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    ''' <summary>
    ''' Specifies the column to be sorted
    ''' </summary>
    Private ColumnToSort As Int32
    ''' <summary>
    ''' Specifies the order in which to sort (i.e. 'Ascending').
    ''' </summary>
    Private OrderOfSort As SortOrder
    ''' <summary>
    ''' Case insensitive comparer object
    ''' </summary>
    Private ObjectCompare As CaseInsensitiveComparer

    ''' <summary>
    ''' Class constructor.  Initializes various elements
    ''' </summary>
    Public Sub New()
        ' Initialize the column to '0'.
        ColumnToSort = 0

        ' Initialize the sort order to 'none'.
        OrderOfSort = SortOrder.None

        ' Initialize the CaseInsensitiveComparer object.
        ObjectCompare = New CaseInsensitiveComparer()
    End Sub

    ''' <summary>
    ''' This method is inherited from the IComparer interface. It compares the two objects passed
    ''' using a case insensitive comparison.
    ''' </summary>
    ''' <param name="x">First object to be compared</param>
    ''' <param name="y">Second object to be compared</param>
    ''' <returns>The result of the comparison. "0" if equal, negative if "x" is less than 
    ''' "y" and positive if "x" is greater than "y".</returns>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Int32 Implements IComparer.Compare
        ' When OrderOfSort is None, every pair compares as equal, so the result leaves the item
        ' order undefined.
        Dim compareResult As Int32
        Dim listviewX As ListViewItem
        Dim listviewY As ListViewItem

        ' Cast the objects to be compared to ListViewItem objects
        listviewX = DirectCast(x, ListViewItem)
        ' Both arguments must be ListViewItems, since DirectCast throws on any other type. Each
        ' item also needs a subitem at ColumnToSort, or the lookup below throws.
        listviewY = DirectCast(y, ListViewItem)

        ' Compare the two items
        compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

        ' Calculate correct return value based on object comparison
        If OrderOfSort = SortOrder.Ascending Then
            ' Ascending sort is selected, return normal result of compare operation
            Return compareResult
        ElseIf OrderOfSort = SortOrder.Descending Then
            ' Descending sort is selected, return negative result of compare operation
            Return (-compareResult)
        Else
            ' Return '0' to indicate they are equal
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Gets the number of the column to which to apply the sorting operation (Defaults to '0').
    ''' </summary>
    Public Property SortColumn() As Int32
        Set(ByVal SortColumn As Int32)
            ' There is no range check here, so a column past an item's subitem count only fails
            ' later, inside Compare.
            ColumnToSort = SortColumn
        End Set
        Get
            Return (ColumnToSort)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
    ''' </summary>
    Public Property Order() As SortOrder
        Set(ByVal Order As SortOrder)
            ' This only stores the value. Nothing is resorted until the list is sorted again.
            OrderOfSort = Order
        End Set
        Get
            Return (OrderOfSort)
        End Get
    End Property

End Class

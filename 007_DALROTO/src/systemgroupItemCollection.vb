''' <summary>
''' Holds SystemGroupItem objects in the list that CollectionBase keeps, and gives typed access to
''' them by position or by the item's Name. Lookups by name scan the list in order and act on the
''' first match, while the members that work by position hand off straight to the underlying list.
''' Both copy constructors and both AddRange overloads add items one at a time through Add. The
''' nested enumerator wraps the base list's enumerator so that For Each returns typed items.
''' </summary>
Public Class systemgroupItemCollection
    Inherits CollectionBase

    '=================================================================================
    'collectionObject.About()
    'Auto code generation
    'CollectionBase object class
    'This code creates a strongly typed collection 
    ' that needs no casting
    '==================================================================================

    Event ItemAdded(ByRef item As SystemGroupItem)

    Public Sub New()
    End Sub

    Public Sub New(simValue As systemgroupItemCollection)
        Me.AddRange(simValue)
    End Sub

    Public Sub New(simValue() As SystemGroupItem)
        Me.AddRange(simValue)
    End Sub

    '================================================================================
    ' Base CollectionBase default Item property (VB)
    ' Setting up this property as the default allows users to:
    '
    '       MyClassCollection(index as integer) 
    '   or 
    '       MyClassCollection.Item(index as integer)
    ' to be valid references to its members
    '================================================================================
    Public Default Property Item(ByVal key As String) As SystemGroupItem
        Get
            ' This is a linear scan in list order. With duplicate names the earliest item wins,
            ' and a name that is not found returns Nothing rather than raising an error.
            For Each m As SystemGroupItem In Me
                If m.Name = key Then
                    Return m
                End If
            Next
            Return Nothing

        End Get

        Set(ByVal Value As SystemGroupItem)
            ' When no item's Name matches, nothing is stored and no error is raised.
            For i As Integer = 0 To Me.Count - 1
                ' Only the first matching position is replaced, so later items with the same Name
                ' stay as they were.
                If CType(Me.List.Item(i), SystemGroupItem).Name = key Then
                    Me.List.Item(i) = Value
                    Exit Property
                End If
            Next

        End Set
    End Property
    Public Default Property Item(ByVal intIndex As Integer) As SystemGroupItem
        Get
            ' An index outside 0 to Count - 1 makes the underlying list throw, and no lookup by
            ' name happens here.
            Return CType(Me.List.Item(intIndex), SystemGroupItem)
        End Get

        Set(ByVal Value As SystemGroupItem)
            Me.List.Item(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByRef simValue As SystemGroupItem) As Integer
        ' Returns the position the base list gave the new item, which is the Count before the
        ' call; for example, a list of three items returns 3.
        Dim index As Integer = Me.List.Add(simValue)

        Return index
    End Function

    Public Sub AddRange(ByRef simValue() As SystemGroupItem)
        Dim m As SystemGroupItem
        For Each m In simValue
            Me.Add(m)
        Next
    End Sub

    Public Sub AddRange(ByVal simValue As systemgroupItemCollection)
        ' The upper bound is read once when the loop starts. Passing this same collection
        ' therefore appends each existing item once and doubles the list, rather than looping
        ' forever.
        For i As Integer = 0 To simValue.Count - 1
            Me.Add(simValue(i))
        Next
    End Sub

    ''' <summary>
    ''' Matching here, in IndexOf and in Remove goes through the list's Equals comparison, and
    ''' IndexOf returns -1 when the item is absent.
    ''' </summary>
    Public Function Contains(ByVal simValue As SystemGroupItem) As Boolean
        Return Me.List.Contains(simValue)
    End Function

    Public Sub CopyTo(ByVal simArray() As SystemGroupItem, ByVal intIndex As Integer)
        Me.List.CopyTo(simArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal simValue As SystemGroupItem) As Integer
        Return Me.List.IndexOf(simValue)
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal simValue As SystemGroupItem)
        Me.List.Insert(intIndex, simValue)
    End Sub

    Public Function GetEnumerator() As systemgroupItemEnumerator
        Return New systemgroupItemEnumerator(Me)
    End Function

    Public Sub Remove(ByVal simValue As SystemGroupItem)
        Me.List.Remove(simValue)
    End Sub

    Public Class systemgroupItemEnumerator
        Implements IEnumerator

        Private Base As IEnumerator
        Private Local As IEnumerable

        Public Sub New(ByVal simMappings As systemgroupItemCollection)
            ' Local is typed as IEnumerable so that the call below reaches CollectionBase's own
            ' enumerator and not this class's typed GetEnumerator, which would only create another
            ' wrapper.
            Me.Local = simMappings
            Me.Base = Local.GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As SystemGroupItem
            Get

                ' Valid only after MoveNext has returned True. Before that, or past the end, the
                ' base enumerator throws.
                Return CType(Me.Base.Current, SystemGroupItem)
            End Get

        End Property
        Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                System_Collections_IEnumerator_Current = Me.Base.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return Me.Base.MoveNext()
        End Function
        ''' <summary>
        ''' Both MoveNext members advance the same base enumerator, so calling each of them once
        ''' moves forward two items.
        ''' </summary>
        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return Me.Base.MoveNext()
        End Function

        Public Sub Reset()
            Me.Base.Reset()
        End Sub
        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            Me.Base.Reset()
        End Sub
    End Class

End Class

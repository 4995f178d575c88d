' Keeps CNConnection objects in a CollectionBase list, with typed accessors, a typed enumerator
' and a removal of every connection that touches a given amp. Add, Insert, Item and Remove all go
' through List, so items stay in insertion order. Contains, IndexOf and Remove match by reference,
' because CNConnection does not override Equals.
Option Explicit On
Option Strict On
Imports System.Collections
Imports RCData
#Region "CNConnectionCollection"

Public Class CNConnectionCollection

    Inherits CollectionBase

    Public Event ItemAdded(ByVal item As CNConnection)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal simValue As CNConnectionCollection)
        MyBase.New()
        ' Copies references only, so both collections then share the same CNConnection objects.
        Me.AddRange(simValue)
    End Sub

    Public Sub New(ByVal simValue() As CNConnection)
        MyBase.New()
        Me.AddRange(simValue)
    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As CNConnection
        Get
            Return CType(Me.List.Item(intIndex), CNConnection)
        End Get
        Set(ByVal Value As CNConnection)
            Me.List.Item(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByVal simValue As CNConnection) As Integer
        Return (Me.List.Add(simValue))
    End Function

    Public Sub AddRange(ByVal simValue() As CNConnection)
        Dim i As Integer
        For i = 0 To simValue.Length - 1
            Me.Add(simValue(i))
        Next i
    End Sub

    Public Sub AddRange(ByVal simValue As CNConnectionCollection)
        Dim i As Integer
        ' VB reads the loop bound once, so AddRange of this very collection appends each existing
        ' item once instead of looping forever.
        For i = 0 To (simValue.Count - 1)
            Me.Add(simValue.Item(i))
        Next i
    End Sub

    Public Function Contains(ByVal simValue As CNConnection) As Boolean
        Return (Me.List.Contains(simValue))
    End Function


    Public Sub CopyTo(ByVal simArray() As CNConnection, ByVal intIndex As Integer)
        Me.List.CopyTo(simArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal simValue As CNConnection) As Integer
        Return (Me.List.IndexOf(simValue))
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal simValue As CNConnection)
        Me.List.Insert(intIndex, simValue)
    End Sub

    Public Function GetEnumerator() As CNConnectionEnumerator
        Return New CNConnectionEnumerator(Me)
    End Function

    Public Sub Remove(ByVal simValue As CNConnection)
        Me.List.Remove(simValue)
    End Sub

    ''' <summary>
    ''' Removes every connection from or to a button of the amp's tile.
    ''' </summary>
    Public Sub Remove(ByVal Amp As IAmp)
        ' Counting down means RemoveAt(i) only moves items that were already checked, so none is
        ' skipped.
        For i As Integer = Me.Count - 1 To 0 Step -1
            ' TileAmp is applied to both ends, and a match on either end removes the connection.
            If CNIOConnectionCollection.TileAmp(Item(i).Transmitter) Is Amp OrElse CNIOConnectionCollection.TileAmp(Item(i).Receiver) Is Amp Then Me.RemoveAt(i)
        Next
    End Sub


#Region "Enumerator Class"
    ''' <summary>
    ''' Wraps the list enumerator and returns items as CNConnection; changing the collection while
    ''' an enumerator is in use makes its next MoveNext throw, as with any ArrayList enumerator.
    ''' </summary>
    Public Class CNConnectionEnumerator 'implements enumerator pattern
        Implements System.Collections.IEnumerator

        Private Base As System.Collections.IEnumerator
        Private Local As System.Collections.IEnumerable

        Public Sub New(ByVal simMappings As CNConnectionCollection)
            Me.Local = simMappings
            ' Calling through the IEnumerable field reaches CollectionBase's own enumerator rather
            ' than the typed GetEnumerator above, which would recurse.
            Me.Base = Me.Local.GetEnumerator
        End Sub

        Public ReadOnly Property Current() As CNConnection
            Get
                ' Like the base Current, this throws before the first MoveNext or after MoveNext
                ' has returned False.
                Return CType(Me.Base.Current, CNConnection)
            End Get
        End Property

        Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return Me.Base.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return Me.Base.MoveNext
        End Function

        ''' <summary>
        ''' The interface members and the public ones share Base, so mixing them advances a single
        ''' position.
        ''' </summary>
        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return Me.Base.MoveNext
        End Function

        Public Sub Reset()
            Me.Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            Me.Base.Reset()
        End Sub
    End Class
#End Region


End Class
#End Region

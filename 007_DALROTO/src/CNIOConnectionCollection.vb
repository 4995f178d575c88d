' A typed list of CNIOConnection objects built on CollectionBase, with indexer, add, insert,
' search, copy and remove wrappers that pass through to the base List, and a nested enumerator
' that forwards to the base enumerator. Remove(Amp) uses TileAmp, which walks each endpoint
' control's parent chain up to its Amp or Source tile and compares that tile's device with the
' given one.
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.ComponentModel

Public Class CNIOConnectionCollection
  Inherits CollectionBase

  Public Event ItemAdded(ByVal item As CNIOConnection)

  Sub New()
    MyBase.New()
  End Sub

  Sub New(ByVal simValue As CNIOConnectionCollection)
    MyBase.New()
    ' Copies through Add one item at a time, so the new collection keeps the source order.
    Me.AddRange(simValue)
  End Sub

  Sub New(ByVal simValue() As CNIOConnection)
    MyBase.New()
    Me.AddRange(simValue)
  End Sub

  Public Default Property Item(ByVal intIndex As Integer) As CNIOConnection
    Get
      ' An index outside 0 to Count - 1 makes the base List throw.
      Return CType(List(intIndex), CNIOConnection)
    End Get
    Set(ByVal Value As CNIOConnection)
      List(intIndex) = Value
    End Set
  End Property

  Public Function Add(ByVal simValue As CNIOConnection) As Integer
    Dim returnValue As Integer
    ' The result is the zero-based index of the appended item, which is the Count before the call.
    returnValue = List.Add(simValue)
    Return returnValue
  End Function

  Public Sub AddRange(ByVal simValue() As CNIOConnection)
    Dim i As Integer
    For i = 0 To simValue.Length - 1
      Me.Add(simValue(i))
    Next i
  End Sub

  Public Sub AddRange(ByVal simValue As CNIOConnectionCollection)
    Dim i As Integer
    ' The bound is evaluated once, so adding the collection to itself duplicates its items once: 3
    ' items become 6.
    For i = 0 To simValue.Count - 1
      Me.Add(simValue(i))
    Next i
  End Sub

  Public Function Contains(ByVal simValue As CNIOConnection) As Boolean
    Dim returnValue As Boolean
    returnValue = List.Contains(simValue)
    Return returnValue
  End Function

  Public Sub CopyTo(ByVal simArray() As CNIOConnection, ByVal intIndex As Integer)
    List.CopyTo(simArray, intIndex)
  End Sub

  Public Function IndexOf(ByVal simValue As CNIOConnection) As Integer
    Dim returnValue As Integer
    returnValue = List.IndexOf(simValue)
    Return returnValue
  End Function

  Public Sub Insert(ByVal intIndex As Integer, ByVal simValue As CNIOConnection)
    List.Insert(intIndex, simValue)
  End Sub

  ''' <summary>
  ''' Each call gives a new enumerator, positioned before the first item.
  ''' </summary>
  Public Function GetEnumerator() As CNIOConnectionEnumerator
    Return New CNIOConnectionEnumerator(Me)
  End Function

  Public Sub Remove(ByVal simValue As CNIOConnection)
    List.Remove(simValue)
  End Sub

  ''' <summary>
  ''' Removes every connection of the amp's routing matrix, whose controls lie inside the amp's tile.
  ''' </summary>
  Public Sub Remove(ByVal Amp As RCData.IAmp)
    ' Walking backwards keeps RemoveAt from shifting items that are still to be checked: removing
    ' index 2 only moves index 3, which was already visited.
    For i As Integer = Count - 1 To 0 Step -1
      ' If Amp is Nothing, connections with an endpoint outside any tile match and are removed.
      If TileAmp(Item(i).Transmitter) Is Amp OrElse TileAmp(Item(i).Receiver) Is Amp Then RemoveAt(i)
    Next
  End Sub

  ''' <summary>
  ''' The device of the tile that holds the control, Nothing outside a tile.
  ''' </summary>
  Friend Shared Function TileAmp(ByVal Control As System.Windows.Forms.Control) As RCData.IAmp
    ' The control itself is tested first, and the loop stops at the first Amp or Source ancestor.
    Do Until Control Is Nothing OrElse TypeOf Control Is DALROTO.Amp OrElse TypeOf Control Is Source
      Control = Control.Parent
    Loop
    If TypeOf Control Is DALROTO.Amp Then Return DirectCast(Control, DALROTO.Amp).myAmp
    If TypeOf Control Is Source Then Return DirectCast(Control, Source).myAmp
    Return Nothing
  End Function

  Public Class CNIOConnectionEnumerator
    Implements IEnumerator

    Private Base As IEnumerator
    Private Local As IEnumerable

    Public Sub New(ByVal simMappings As CNIOConnectionCollection)
      MyBase.New()
      Local = simMappings
      ' Base is the collection's own enumerator, so changing the collection during enumeration
      ' invalidates it.
      Base = Local.GetEnumerator
    End Sub

    Public ReadOnly Property Current() As CNIOConnection
      Get
        Return CType(Base.Current, CNIOConnection)
      End Get
    End Property

    Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
      Get
        Return Base.Current
      End Get
    End Property

    Public Function MoveNext() As Boolean
      Return Base.MoveNext()
    End Function

    ''' <summary>
    ''' Both MoveNext methods advance the same Base, so they share one position.
    ''' </summary>
    Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
      Return Base.MoveNext
    End Function

    Public Sub Reset() 
      Base.Reset()
    End Sub

    Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
      Base.Reset()
    End Sub
  End Class


End Class

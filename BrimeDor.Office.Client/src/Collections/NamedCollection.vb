' Stores items in insertion order and also indexes them by their Name property, so they can be
' fetched by position or by name. A protected inner KeyedCollection holds the items and takes each
' key from the item itself. The outer class offers a narrower API and sends its Add and Remove
' overloads through the overridable AddItem and RemoveItem, so subclasses can hook those changes.
' An optional string comparer decides how names are compared, both for lookup and for detecting
' duplicates.
Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel

Namespace Collections

  <Serializable()> _
  Public Class NamedCollection(Of T As {INamedItem, New})
    Implements IEnumerable(Of T)

#Region " Inner class "
    ''' <summary>
    ''' KeyedCollection keeps a list for index order plus a lookup by key, and asks GetKeyForItem
    ''' for the key as each item is added.
    ''' </summary>
    <Serializable()> _
    Protected Class InternalCollection
      Inherits KeyedCollection(Of String, T)

#Region " Constructors "

      Public Sub New()
        MyBase.New
      End Sub 'New

      Public Sub New(ByVal comparer As IEqualityComparer(Of String))
        MyBase.New(comparer)
      End Sub 'New

#End Region 'Constructors

      ''' <summary>
      ''' The key is read only when the item is added; renaming an item afterwards does not re-key
      ''' it, so a lookup by the new name fails.
      ''' </summary>
      Protected Overrides Function GetKeyForItem(ByVal item As T) As String
        Return item.Name
      End Function 'GetKeyForItem

    End Class 'InternalCollection

#End Region 'Inner class

#Region " Fields "

    Private _items As InternalCollection

#End Region 'Fields

#Region " Constructors "

    Public Sub New()
      MyBase.New
      _items = New InternalCollection
    End Sub 'New

    ''' <summary>
    ''' A comparer such as StringComparer.OrdinalIgnoreCase makes Item(name), Contains and duplicate
    ''' checks ignore case; the parameterless constructor uses default string equality.
    ''' </summary>
    Public Sub New(ByVal comparer As IEqualityComparer(Of String))
      MyBase.New()
      _items = New InternalCollection(comparer)
    End Sub 'New

#End Region 'Constructors

    ''' <summary>
    ''' Throws KeyNotFoundException when no item has this name.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal name As String) As T
      Get
        Return Me._items.Item(name)
      End Get
    End Property 'Item

    ''' <summary>
    ''' Index order is insertion order, shifting down as earlier items are removed; an out-of-range
    ''' index throws ArgumentOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As T
      Get
        Return Me._items.Item(index)
      End Get
    End Property 'Item

    Public ReadOnly Property Count() As Integer
      Get
        Return Me._items.Count()
      End Get
    End Property 'Count

    ''' <summary>
    ''' Gives subclasses the inner collection directly, which bypasses AddItem and RemoveItem.
    ''' </summary>
    Protected ReadOnly Property Items() As InternalCollection
      Get
        Return Me._items
      End Get
    End Property 'Items

    <Obsolete("Please use the GetName method.")> _
    <DebuggerStepThrough()> _
    Public Function Name(ByVal index As Integer) As String
      Return Me.GetName(index)
    End Function 'Name

    Public Function GetName(ByVal index As Integer) As String

      Return Me._items(index).Name
    End Function 'GetName

    ''' <summary>
    ''' The name argument is passed on, but AddItem keys the item by item.Name, so a different name
    ''' here does not change lookup.
    ''' </summary>
    Public Overloads Sub Add(ByVal name As String, ByVal item As T)
      AddItem(name, item)
    End Sub 'Add

    Public Overloads Sub Add(ByVal item As T)
      AddItem(item.Name, item)
    End Sub 'Add

    ''' <summary>
    ''' A value that is not a T fails the cast with InvalidCastException before anything is added.
    ''' </summary>
    Public Overloads Sub Add(ByVal item As Object)
      AddItem(CType(item, T).Name, CType(item, T))
    End Sub 'Add

    ''' <summary>
    ''' A second item whose Name matches an existing key under the comparer makes KeyedCollection
    ''' throw ArgumentException.
    ''' </summary>
    Protected Overridable Sub AddItem(ByVal name As String, ByVal item As T)
      Me._items.Add(item)
    End Sub 'AddItem

    Public Overloads Sub Remove(ByVal name As String)
      RemoveItem(name)
    End Sub 'Remove

    Public Overloads Sub Remove(ByVal index As Integer)
      RemoveItem(index)
    End Sub 'Remove

    ''' <summary>
    ''' An unknown name does nothing; the Boolean result of KeyedCollection.Remove is discarded.
    ''' </summary>
    Protected Overridable Sub RemoveItem(ByVal name As String)
      Me._items.Remove(name)
    End Sub 'RemoveItem

    ''' <summary>
    ''' Fetches the item at the index and then removes it by value, so an invalid index throws
    ''' before anything is removed.
    ''' </summary>
    Protected Overridable Sub RemoveItem(ByVal index As Integer)
      Me._items.Remove(Me._items.Item(index))
    End Sub 'RemoveItem

    Public Function Contains(ByVal name As String) As Boolean
      Return Me._items.Contains(name)
    End Function 'Contains

    Public Sub Clear()
      Me._items.Clear()
    End Sub 'Clear

    Public Function GetEnumerator() As IEnumerator(Of T) Implements System.Collections.Generic.IEnumerable(Of T).GetEnumerator
      Return Me._items.GetEnumerator
    End Function 'GetEnumerator

    Private Function GetEnumerator1() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
      Return _items.GetEnumerator
    End Function

  End Class 'NamedCollection
End Namespace

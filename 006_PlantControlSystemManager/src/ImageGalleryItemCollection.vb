''' <summary>
''' Holds the ordered items of one ImageGallery and keeps each item's parent in step with its
''' membership: adding, inserting or replacing points the item at the owning gallery, while removing
''' or clearing sets its parent to Nothing. Every read or write of the inner list happens inside a
''' lock on that list. After a change, CollectionChanged is raised outside the lock, so handlers run
''' without holding it. Each SetParent call rebuilds that item's thumbnail and asks the gallery to
''' redraw, so bulk changes cost that work per item.
''' </summary>
Public Class ImageGalleryItemCollection
    Implements IList(Of ImageGalleryItem)

#Region "Declarations"

    Private m_lstItems As New List(Of ImageGalleryItem)
    Private m_slvParent As ImageGallery
    ''' <summary>
    ''' Raised once per successful change, with this collection as sender; handlers can reread Count
    ''' or items to refresh.
    ''' </summary>
    Friend Event CollectionChanged(ByVal sender As Object)

#End Region

#Region "Constructor"

    Protected Friend Sub New(ByVal slvParent As ImageGallery)
        'Set the parent of the collection
        m_slvParent = slvParent
    End Sub
#End Region

#Region "Implements IList"

    Public Sub Add(ByVal item As ImageGalleryItem) Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).Add

        SyncLock m_lstItems
            m_lstItems.Add(item)
            item.SetParent(m_slvParent)
        End SyncLock

        RaiseEvent CollectionChanged(Me)
    End Sub

    ''' <summary>
    ''' The items sequence is walked twice, once by List.AddRange and once to set parents, but the
    ''' event fires only once for the whole batch.
    ''' </summary>
    Public Sub AddRange(ByVal items As System.Collections.Generic.IEnumerable(Of ImageGalleryItem))

        SyncLock m_lstItems
            m_lstItems.AddRange(items)
            For Each lviCurrent As ImageGalleryItem In items
                lviCurrent.SetParent(m_slvParent)
            Next lviCurrent
        End SyncLock

        RaiseEvent CollectionChanged(Me)
    End Sub

    Public Sub Clear() Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).Clear

        SyncLock m_lstItems
            ' Parents are cleared before the list is emptied, since afterwards the old items can
            ' no longer be reached.
            For Each lviCurrent As ImageGalleryItem In m_lstItems
                lviCurrent.SetParent(Nothing)
            Next lviCurrent
            m_lstItems.Clear()
        End SyncLock

        RaiseEvent CollectionChanged(Me)
    End Sub

    Public Function Contains(ByVal item As ImageGalleryItem) As Boolean Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).Contains

        SyncLock m_lstItems
            Return m_lstItems.Contains(item)
        End SyncLock

    End Function

    Public Sub CopyTo(ByVal array() As ImageGalleryItem, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).CopyTo

        SyncLock m_lstItems
            m_lstItems.CopyTo(array, arrayIndex)
        End SyncLock

    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).Count
        Get

            SyncLock m_lstItems
                Return m_lstItems.Count
            End SyncLock

        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As ImageGalleryItem) As Boolean Implements System.Collections.Generic.ICollection(Of ImageGalleryItem).Remove

        SyncLock m_lstItems
            ' The result goes into the function's implicit return variable; when the item is
            ' absent, no parent is changed and no event is raised.
            Remove = m_lstItems.Remove(item)
            If Remove Then item.SetParent(Nothing)
        End SyncLock

        If Remove Then RaiseEvent CollectionChanged(Me)
    End Function

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of ImageGalleryItem) Implements System.Collections.Generic.IEnumerable(Of ImageGalleryItem).GetEnumerator

        SyncLock m_lstItems
            ' The lock covers only obtaining the List enumerator, not the iteration; List's
            ' enumerator throws if the list changes while it is being walked.
            Return m_lstItems.GetEnumerator
        End SyncLock

    End Function

    Public Function IndexOf(ByVal item As ImageGalleryItem) As Integer Implements System.Collections.Generic.IList(Of ImageGalleryItem).IndexOf

        SyncLock m_lstItems
            Return m_lstItems.IndexOf(item)
        End SyncLock

    End Function

    Public Sub Insert(ByVal index As Integer, ByVal item As ImageGalleryItem) Implements System.Collections.Generic.IList(Of ImageGalleryItem).Insert

        SyncLock m_lstItems
            m_lstItems.Insert(index, item)
            item.SetParent(m_slvParent)
        End SyncLock

        RaiseEvent CollectionChanged(Me)
    End Sub

    Public Property Item(ByVal index As Integer) As ImageGalleryItem Implements System.Collections.Generic.IList(Of ImageGalleryItem).Item
        Get

            SyncLock m_lstItems
                Return m_lstItems.Item(index)
            End SyncLock

        End Get
        Set(ByVal value As ImageGalleryItem)

            SyncLock m_lstItems
                ' The outgoing item is detached before the new one takes its slot; a bad index
                ' throws here before anything changes.
                m_lstItems(index).SetParent(Nothing)
                m_lstItems(index) = value
                m_lstItems(index).SetParent(m_slvParent)
            End SyncLock

            RaiseEvent CollectionChanged(Me)
        End Set
    End Property

    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.Generic.IList(Of ImageGalleryItem).RemoveAt

        SyncLock m_lstItems
            ' Indexing first means an out-of-range index throws before any parent or list change.
            m_lstItems(index).SetParent(Nothing)
            m_lstItems.RemoveAt(index)
        End SyncLock

        RaiseEvent CollectionChanged(Me)
    End Sub

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' The non-generic enumerator reuses the generic one, so both see the same list.
        Return Me.GetEnumerator()
    End Function

#End Region

End Class

''' <summary>
''' Keeps an ordered list of TextBox objects and raises ItemAdded and ItemRemoved whenever its own
''' add, insert, remove, clear or indexer overloads change the list. Add-type methods raise
''' ItemAdded after the base list has changed. Remove-type methods raise ItemRemoved before the base
''' call, so a handler still finds the item in the list. These overloads shadow rather than
''' override, so only calls made through a TextBoxCollection reference raise the events.
''' </summary>
<Serializable()> _
Friend Class TextBoxCollection
    Inherits System.Collections.Generic.List(Of TextBox)

    Public Sub New()
        MyBase.New()
    End Sub

    Friend Event ItemAdded(ByVal item As TextBox)
    Friend Event ItemRemoved(ByVal item As TextBox)

#Region " Add Overides"
    Public Overloads Sub Add(ByVal item As TextBox)
        MyBase.Add(item)
        RaiseEvent ItemAdded(item)
    End Sub
    Public Overloads Sub AddRange(ByVal collection As System.Collections.Generic.IEnumerable(Of TextBox))
        MyBase.AddRange(collection)
        ' Enumerates the supplied sequence a second time so that one ItemAdded is raised for each
        ' added item, in the order it was added.
        Dim objEnumerator As System.Collections.Generic.IEnumerator(Of TextBox) = collection.GetEnumerator()
        While objEnumerator.MoveNext
            RaiseEvent ItemAdded(objEnumerator.Current)
        End While
        objEnumerator.Dispose()
    End Sub
    Public Overloads Sub Insert(ByVal index As Integer, ByVal textbox As TextBox)
        MyBase.Insert(index, textbox)
        RaiseEvent ItemAdded(textbox)
    End Sub
    Public Overloads Sub InsertRange(ByVal index As Integer, ByVal collection As System.Collections.Generic.IEnumerable(Of TextBox))
        MyBase.InsertRange(index, collection)
        Dim objEnumerator As System.Collections.Generic.IEnumerator(Of TextBox) = collection.GetEnumerator
        While objEnumerator.MoveNext
            RaiseEvent ItemAdded(objEnumerator.Current)
        End While
        objEnumerator.Dispose()
    End Sub
#End Region

#Region " Remove Overides"
#Region " Clear"
    Public Overloads Sub Clear()
        Dim i As Integer
        For i = 0 To Me.Count - 1
            RaiseEvent ItemRemoved(MyBase.Item(i))
        Next
        MyBase.Clear()
    End Sub
#End Region

#Region " Remove"
    Public Overloads Sub Remove(ByVal item As TextBox)
        ' The event is raised even when the item is not in the list, in which case the base Remove
        ' changes nothing.
        RaiseEvent ItemRemoved(item)
        MyBase.Remove(item)
    End Sub
    Public Overloads Sub RemoveAll(ByVal match As System.Predicate(Of TextBox))
        ' Uses the same predicate as RemoveAll, so the events name exactly the items that are
        ' about to be removed.
        Dim objEnumerator As System.Collections.Generic.List(Of TextBox).Enumerator = MyBase.FindAll(match).GetEnumerator
        Do While objEnumerator.MoveNext()
            RaiseEvent ItemRemoved(objEnumerator.Current)
        Loop
        objEnumerator.Dispose()
        MyBase.RemoveAll(match)
    End Sub
    Public Overloads Sub RemoveAt(ByVal index As Integer)
        RaiseEvent ItemRemoved(MyBase.Item(index))
        MyBase.RemoveAt(index)
    End Sub
    Public Overloads Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        Dim index1 As Integer
        ' For example, index 2 and count 3 report the items at positions 2, 3 and 4.
        For index1 = index To index + count - 1
            RaiseEvent ItemRemoved(MyBase.Item(index1))
        Next
        MyBase.RemoveRange(index, count)
    End Sub
#End Region
#End Region

#Region " Set Item"
    Default Public Overloads Property Item(ByVal index As Integer) As TextBox
        Get
            Return MyBase.Item(index)
        End Get
        Set(ByVal value As TextBox)
            ' The replaced box is reported as removed and the new one as added, so a listener can
            ' move its handlers from one to the other.
            RaiseEvent ItemRemoved(MyBase.Item(index))
            MyBase.Item(index) = value
            RaiseEvent ItemAdded(MyBase.Item(index))
        End Set
    End Property
#End Region
End Class

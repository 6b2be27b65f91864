''' <summary>
''' Rappresenta una collezione di controlli Windows.Forms.TextBox.
''' </summary>
<Serializable()> Public Class TextBoxCollection
    Inherits Generic.List(Of System.Windows.Forms.TextBox)


#Region "Gestione Eventi"

    ''' <summary>
    ''' Delegato per gestire gli eventi di inserimento elementi nella collezione.
    ''' </summary>
    Friend Delegate Sub ItemAddedEventHandler(ByVal item As System.Windows.Forms.TextBox)

    ''' <summary>
    ''' Delegato per gestire gli eventi di rimozione elementi dalla collezione.
    ''' </summary>
    Friend Delegate Sub ItemRemovedEventHandler(ByVal item As System.Windows.Forms.TextBox)

    ''' <summary>
    ''' Scatena un evento dopo l'inserimento di un nuovo elemento nella collezione.
    ''' </summary>
    Friend Event ItemAdded As ItemAddedEventHandler

    ''' <summary>
    ''' Scatena un evento subito prima della rimozione di un elemento dalla collezione.
    ''' </summary>
    Friend Event ItemRemoved As ItemRemovedEventHandler

#End Region


#Region "Nuove implementazioni"

    ''' <summary>
    ''' Aggiunge un elemento in fondo alla collezione.
    ''' </summary>
    ''' <param name="item">Elemento da aggiungere in fondo alla collezione.</param>
    Public Overloads Sub Add(ByVal item As Windows.Forms.TextBox)
        ' Overloads hides List.Add without overriding it. A call made through a List(Of TextBox)
        ' reference reaches the base method, raises no ItemAdded, and the box gets no handlers.
        MyBase.Add(item)
        ' Raised after the base call, so a handler already finds the item in the list.
        RaiseEvent ItemAdded(item)
    End Sub

    ''' <summary>
    ''' Aggiunge a fondo alla collezione gli elementi di un'altra collezione <see cref="T:System.Collections.Generic.ICollection`1"/> che implementa l'interfaccia <see cref="T:System.Collections.Generic.IEnumerable`1"/>.
    ''' </summary>
    ''' <param name="collection"><see cref="T:System.Collections.Generic.ICollection`1"/> che implementa l'interfaccia <see cref="T:System.Collections.Generic.IEnumerable`1"/> da aggiungere a fondo alla collezione.
    ''' Se la collezione è Nothing, verrà generata una <see cref="T:System.ArgumentNullException"/>.</param>
    Public Overloads Sub AddRange(ByVal collection As Generic.IEnumerable(Of System.Windows.Forms.TextBox))
        MyBase.AddRange(collection)
        ' The collection is enumerated twice, once by the base AddRange and once here. It must
        ' yield the same items both times, or the added items and the raised events differ.
        For Each txtElem In collection
            RaiseEvent ItemAdded(txtElem)
        Next
    End Sub

    ''' <summary>
    ''' Inserisce un elemento nella collezione alla posizione specificata.
    ''' </summary>
    ''' <param name="index">Posizione con indice in base zero in cui deve essere inserito <paramref name="textbox"/>.</param>
    ''' <param name="textbox">Elemento da inserire alla posizione specificata.</param>
    Public Overloads Sub Insert(ByVal index As Integer, ByVal textbox As TextBox)
        MyBase.Insert(index, textbox)
        ' Insert raises the same event as Add, so position does not matter to listeners.
        RaiseEvent ItemAdded(textbox)
    End Sub

    ''' <summary>
    ''' Inserisce gli elementi di una collezione nella collezione <see cref="T:System.Collections.Generic.List`1"/> alla posizione specificata.
    ''' </summary>
    ''' <param name="index">Posizione in base zero in cui deve essere inserita la collezione.</param>
    ''' <param name="collection">Collezione che implementa l'interfaccia <see cref="T:System.Collections.Generic.IEnumerable`1"/>. Se la raccolta è Nothing, verrà generata una <see cref="T:System.ArgumentNullException"/>.</param>
    Public Overloads Sub InsertRange(ByVal index As Integer, ByVal collection As Generic.IEnumerable(Of System.Windows.Forms.TextBox))
        MyBase.InsertRange(index, collection)
        For Each txtElem In collection
            RaiseEvent ItemAdded(txtElem)
        Next
    End Sub

    ''' <summary>
    ''' Rimuove gli elementi dalla collezione <see cref="T:System.Collections.Generic.List`1"/>.
    ''' </summary>
    Public Overloads Sub Clear()
        ' Every item is announced before the list is emptied, so handlers can still reach it. An
        ' empty list raises nothing.
        For intCiclo As Integer = 0 To Count - 1
            RaiseEvent ItemRemoved(MyBase.Item(intCiclo))
        Next
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' Rimuove la prima occorrenza di un oggetto specifico dalla collezione <see cref="T:System.Collections.Generic.List`1"/>.
    ''' </summary>
    ''' <param name="item">L'elemento o l'oggetto da rimuovere dalla raccolta <see cref="T:System.Collections.Generic.List`1"/>. Il valore può essere Nothing per i tipi di riferimento.</param>
    Public Overloads Sub Remove(ByVal item As TextBox)
        ' Raised before removal, even when item is not in the list. Removing a handler that was
        ' never attached does nothing.
        RaiseEvent ItemRemoved(item)
        MyBase.Remove(item)
    End Sub

    ''' <summary>
    ''' Rimuove tutti gli elementi che corrispondono alle condizioni definite dal predicato specificato, dalla collezione <see cref="T:System.Collections.Generic.List`1"/>.
    ''' </summary>
    ''' <param name="match">Delegato <see cref="T:System.Predicate`1"/> che definisce le condizioni relative agli elementi da rimuovere.</param>
    ''' <exception cref="T:System.ArgumentNullException"><paramref name="match"/> is Nothing.</exception>
    ''' <remarks>
    ''' Il metodo <see cref="M:System.Collections.Generic.List`1.RemoveAll(System.Predicate{`0})"/> esegue iterazioni nella raccolta <see cref="T:System.Collections.Generic.List`1"/>, 
    ''' eseguendo il delegato <paramref name="match"/> su ogni elemento. Se restituisce true, l'elemento viene rimosso. Successivamente, la raccolta <see cref="T:System.Collections.Generic.List`1"/>
    ''' viene compattata e i relativi elementi vengono spostati al punto assegnato. La capacità della raccolta <see cref="T:System.Collections.Generic.List`1"/> è invariata.
    ''' </remarks>
    Public Overloads Sub RemoveAll(ByVal match As System.Predicate(Of Windows.Forms.TextBox))
        ' FindAll takes a snapshot before anything is removed. The predicate runs twice per
        ' element and must give the same answer both times.
        Dim colRemoveItems As IEnumerable(Of TextBox) = FindAll(match)
        For Each selElem In colRemoveItems
            RaiseEvent ItemRemoved(selElem)
        Next
        MyBase.RemoveAll(match)
    End Sub

    ''' <summary>
    ''' Rimuove l'elemento <see cref="T:System.Collections.Generic.List`1"/> dalla posizione indicata.
    ''' </summary>
    ''' <param name="index">Indice in base zero dell'elemento da rimuovere.</param>
    ''' <exception cref="T:System.ArgumentOutOfRangeException"><paramref name="index"/> is less than 0.- or - <paramref name="index"/> is equal to or greater than <see cref="P:System.Collections.Generic.List`1.Count"/>.</exception>
    Public Overloads Sub RemoveAt(ByVal index As Integer)
        ' Reading the item first means a bad index throws before any event is raised.
        RaiseEvent ItemRemoved(MyBase.Item(index))
        MyBase.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Rimuove un intervallo di elementi dalla collezione <see cref="T:System.Collections.Generic.List`1"/>.
    ''' </summary>
    ''' <param name="index">Indice in base zero a partire dal quale iniziano gli elementi da rimuovere.</param>
    ''' <param name="count">Numero di elementi da rimuovere.</param>
    ''' <exception cref="T:System.ArgumentOutOfRangeException">
    ''' <paramref name="index"/> is less than 0.- or - <paramref name="count"/> is less than 0.
    ''' </exception>
    ''' <exception cref="T:System.ArgumentException">
    ''' <paramref name="index"/> and <paramref name="count"/> do not denote a valid range of elements in the <see cref="T:System.Collections.Generic.List`1"/>.
    ''' </exception>
    Public Overloads Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        ' Example: index 2 and count 3 announce items 2, 3 and 4. A count of 0 announces nothing.
        For intCiclo As Integer = index To index + count - 1
            RaiseEvent ItemRemoved(MyBase.Item(intCiclo))
        Next
        MyBase.RemoveRange(index, count)
    End Sub

    ''' <summary>
    ''' Ottiene o imposta l'elemento all'indice specificato.
    ''' </summary>
    ''' <param name="index">L'indice in base zero dell'elemento da ottenere o impostare.</param>
    ''' <returns>L'elemento all'indice specificato.</returns>
    ''' <exception cref="T:System.ArgumentOutOfRangeException">
    ''' <paramref name="index"/> is less than 0.- or - <paramref name="index"/> is equal to or greater than <see cref="P:System.Collections.Generic.List`1.Count"/>.
    ''' </exception>
    Default Public Overloads Property Item(ByVal index As Integer) As System.Windows.Forms.TextBox
        Get
            Return MyBase.Item(index)
        End Get
        Set(ByVal value As Windows.Forms.TextBox)
            ' Replacing a slot counts as removing the old box and adding the new one. Assigning
            ' the same box detaches its handlers and then attaches them again.
            RaiseEvent ItemRemoved(MyBase.Item(index))
            MyBase.Item(index) = value
            RaiseEvent ItemAdded(MyBase.Item(index))
        End Set
    End Property

#End Region


End Class

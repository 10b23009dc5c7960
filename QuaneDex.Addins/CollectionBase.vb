' Wraps a Visual Basic Collection behind keyed and positional lookups that return Nothing instead
' of throwing, and raises events around each add, remove and clear. Add, Clear and both Remove
' overloads signal AfterItemsCountChange with whether the collection is now empty, so listeners
' can track emptiness without polling Count. RemoveQuietly and the lookups raise no events.
#Region "RALMETECCollectionBase"
<Serializable()> Public Class CollectionBase
    Inherits Object
    Implements System.Collections.IEnumerable
    Private mCol As New Collection

    Public Event AfterItemsCountChange(ByVal IsEmpty As Boolean)
    Public Event BeforeAllItemsCleared()
    Public Event BeforeNewItemAdded()
    Public Event AfterItemRemoved(ByVal Key As String)
    Public Event AfterAllItemsCleared()
    Public Event AfterNewItemAdded(ByVal Key As String)
    Public Event BeforeItemRemoved(ByVal Key As String)

    ''' <summary>
    ''' True only when the lookup below returns an object, so a missing key and an item stored as
    ''' Nothing both give False.
    ''' </summary>
    Default ReadOnly Property Exist(ByVal Key As String) As Boolean
        Get
            Return Item(Key) IsNot Nothing
        End Get
    End Property

    Default ReadOnly Property Exist(ByVal index As Integer) As Boolean
        Get
            Return Item(index) IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Collection positions start at 1; an out-of-range index is swallowed and the property returns
    ''' Nothing.
    ''' </summary>
    ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Try
                Return mCol.Item(index)
            Catch
            End Try
        End Get
    End Property

    ReadOnly Property Item(ByVal Key As String) As Object
        Get
            Try
                Return mCol.Item(Key)
            Catch
            End Try
        End Get
    End Property

    ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    Sub Clear()
        RaiseEvent BeforeAllItemsCleared()
        ' A fresh instance replaces the old one, so an enumerator taken earlier keeps walking the
        ' old items.
        mCol = New Collection
        RaiseEvent AfterAllItemsCleared()
        RaiseEvent AfterItemsCountChange(mCol.Count = 0)
    End Sub

    Function Add(ByVal o As Object, ByVal Key As String) As Object
        RaiseEvent BeforeNewItemAdded()
        ' A duplicate key throws here and propagates after BeforeNewItemAdded has fired but before
        ' any After event.
        mCol.Add(o, Key)
        RaiseEvent AfterNewItemAdded(Key)
        RaiseEvent AfterItemsCountChange(mCol.Count = 0)
        Return o
    End Function

    Sub Remove(ByVal Index As Integer)
        Try
            mCol.Remove(Index)
        Catch
        End Try
        Try
            RaiseEvent AfterItemsCountChange(mCol.Count = 0)
        Catch
        End Try
        Try
            ' Also fires when the index was invalid and the collection was already empty, since
            ' the failed removal above is swallowed.
            If mCol.Count = 0 Then RaiseEvent AfterAllItemsCleared()
        Catch
        End Try
    End Sub

    Sub RemoveQuietly(ByVal Key As String)
        Try
            mCol.Remove(Key)
        Catch
        End Try
    End Sub

    Sub Remove(ByVal Key As String)
        Try
            ' Both removal events fire even when the key is absent, because the failed removal
            ' between them is swallowed.
            RaiseEvent BeforeItemRemoved(Key)
        Catch
        End Try
        Try
            mCol.Remove(Key)
        Catch
        End Try
        Try
            RaiseEvent AfterItemRemoved(Key)
        Catch
        End Try
        Try
            RaiseEvent AfterItemsCountChange(mCol.Count = 0)
        Catch
        End Try
        Try
            If mCol.Count = 0 Then RaiseEvent AfterAllItemsCleared()
        Catch
        End Try
    End Sub

    Function GuidItemByKey(ByVal Key As String) As Object
        Try
            Return Item(Key)
        Catch

        End Try
    End Function

    Sub FireDataChangedEvent()
        RaiseEvent AfterItemsCountChange(mCol.Count = 0)
    End Sub
End Class

#End Region

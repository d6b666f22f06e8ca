' Stand-in for DevExpress: the list type behind the many collections the designers fill with
' AddRange (editor buttons, combo items, ribbon pages, layout items...).

Namespace DevExpress.Data

    ''' <summary>An ordered list that also takes whole arrays; Changed tells its owner to refresh.</summary>
    Public Class ItemCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Friend Changed As Action

        Public Sub AddRange(items As IEnumerable(Of T))
            For Each it In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed?.Invoke()
        End Sub
    End Class

End Namespace

' Stand-in for the Visual Basic for Applications runtime's COM Collection (VBA.Collection), which the source
' program's structures hold; 001's VBA/_Collection.vb declares its interface.
Namespace VBA
    <AttributeUsage(AttributeTargets.All)> Friend Class TypeIdentifierAttribute
        Inherits Attribute
        Public Sub New(Optional ByVal Scope As String = "", Optional ByVal Identifier As String = "")
        End Sub
    End Class

    ''' <summary>Items by 1-based position or by key, in the order added; For Each walks them.</summary>
    Public Class Collection
        Implements _Collection
        Private ReadOnly Items As New Microsoft.VisualBasic.Collection
        Public Sub Add(ByVal Item As Object, Optional ByVal Key As String = Nothing)
            Items.Add(Item, Key)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function Item(ByRef Index As Object) As Object Implements _Collection.Item
            Return Items(Index)
        End Function
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class
End Namespace

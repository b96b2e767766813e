Friend MustInherit Class TypedNode
    Inherits NodeBase

    Private mValueType As Type

    Public MustOverride Function ReadValue() As Object

    Public MustOverride Sub WriteValue(value As Object)

    Public MustOverride Function IsSameAs(other As TypedNode) As Boolean

    Public Function GetValueType() As Type
        Return mValueType
    End Function

    Public Sub SetValueType(valueType As Type)
        mValueType = valueType
    End Sub
End Class

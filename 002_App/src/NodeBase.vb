''' <summary>
''' Base of TypedNode; its callers need nothing from it.
''' </summary>
Friend MustInherit Class NodeBase
End Class

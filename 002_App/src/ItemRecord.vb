''' <summary>
''' Holds one item's mutable fields behind plain getters and setters, with no validation. Name and
''' code are reached through Get/Set methods rather than properties. The constructor and Reset give
''' every other field the same defaults, zero or an empty string. Neither one sets the name, so it
''' stays Nothing until SetName is called and keeps its value across Reset.
''' </summary>
Friend NotInheritable Class ItemRecord

    Private _id As Integer
    Private _sortOrder As Integer
    Private _name As String
    Private _code As Integer
    Private _rank As Integer
    Private _description As String
    Private _label As String
    Private _hash As Long
    Private _tag As String

    ''' <summary>
    ''' Every argument is optional, so New ItemRecord() gives the same field values that Reset
    ''' assigns.
    ''' </summary>
    Friend Sub New(Optional itemId As Integer = 0, Optional itemSortOrder As Integer = 0, Optional itemCode As Integer = 0, Optional itemRank As Integer = 0, Optional itemDescription As String = "", Optional itemLabel As String = "", Optional itemHash As Long = 0L, Optional itemTag As String = "")
        ID = itemId
        SortOrder = itemSortOrder
        SetCode(itemCode)
        Rank = itemRank
        Description = itemDescription
        Label = itemLabel
        Hash = itemHash
        Tag = itemTag
    End Sub

    Public Property ID As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Public Property SortOrder As Integer
        Get
            Return _sortOrder
        End Get
        Set(value As Integer)
            _sortOrder = value
        End Set
    End Property

    Public Function GetName() As String
        Return _name
    End Function

    Public Sub SetName(value As String)
        _name = value
    End Sub

    Public Function GetCode() As Integer
        Return _code
    End Function

    Public Sub SetCode(value As Integer)
        _code = value
    End Sub

    Public Property Rank As Integer
        Get
            Return _rank
        End Get
        Set(value As Integer)
            _rank = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property

    Public Property Label As String
        Get
            Return _label
        End Get
        Set(value As String)
            _label = value
        End Set
    End Property

    Public Property Hash As Long
        Get
            Return _hash
        End Get
        Set(value As Long)
            _hash = value
        End Set
    End Property

    Public Property Tag As String
        Get
            Return _tag
        End Get
        Set(value As String)
            _tag = value
        End Set
    End Property

    ''' <summary>
    ''' Goes through the same setters as the constructor, so any logic later added to a setter
    ''' applies on both paths.
    ''' </summary>
    Friend Sub Reset()
        ID = 0
        SortOrder = 0
        SetCode(0)
        Rank = 0
        Description = String.Empty
        Label = String.Empty
        Hash = 0L
        Tag = String.Empty
    End Sub

End Class

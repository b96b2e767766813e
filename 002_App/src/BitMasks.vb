''' <summary>
''' Keeps only the top eight bits of an integer, left in place.
''' </summary>
Friend Module BitMasks

    Public Function GetHighByte(value As Integer) As Integer
        Return value And &HFF000000
    End Function

End Module

''' <summary>
''' The crypto and data helpers: their results and their error paths.
''' </summary>
Public Class HelperTests

    Private Shared Function Bytes(first As Integer, count As Integer) As Byte()
        Return Enumerable.Range(first, count).Select(Function(i) CByte(i)).ToArray()
    End Function

    <Fact>
    Public Sub XxteaCipher_EncryptsTheWordsInPlace()
        ' Worked out from the published XXTEA algorithm with little-endian words.
        Dim data As Byte() = Bytes(1, 12)
        XxteaCipher.EncryptInPlace(data, 0, 12, Bytes(0, 16))
        Assert.Equal("b14bdabb8f36db079e018233", String.Concat(data.Select(Function(b) b.ToString("x2"))))
    End Sub

    <Fact>
    Public Sub XxteaCipher_RefusesPartialWordsShortDataAndLongKeys()
        Assert.Throws(Of ArgumentException)(Sub() XxteaCipher.EncryptInPlace(Bytes(1, 12), 0, 10, Bytes(0, 16)))
        Assert.Throws(Of ArgumentException)(Sub() XxteaCipher.EncryptInPlace(Bytes(1, 12), 0, 4, Bytes(0, 16)))
        Assert.Throws(Of ArgumentNullException)(Sub() XxteaCipher.EncryptInPlace(Bytes(1, 12), 0, 12, Bytes(0, 17)))
    End Sub

    <Fact>
    Public Sub BitMasks_GetHighByte_KeepsTheTopByteInPlace()
        Assert.Equal(&H12000000, BitMasks.GetHighByte(&H12345678))
        Assert.Equal(&H8A000000, BitMasks.GetHighByte(&H8A345678))
    End Sub

    <Fact>
    Public Sub ItemRecord_Reset_KeepsTheNameAndRestoresTheDefaults()
        Dim record As New ItemRecord(1, 2, 3, 4, "description", "label", 5L, "tag")
        record.SetName("name")
        record.Reset()
        Assert.Equal("name", record.GetName())
        Assert.Equal({0, 0, 0, 0}, {record.ID, record.SortOrder, record.GetCode(), record.Rank})
        Assert.Equal({"", "", ""}, {record.Description, record.Label, record.Tag})
        Assert.Equal(0L, record.Hash)
    End Sub

    <Fact>
    Public Sub NativeCrypt_ThrowIfError_PassesZeroAndThrowsTheStatusOtherwise()
        NativeCrypt.ThrowIfError(0UI)
        Dim thrown = Assert.Throws(Of InvalidOperationException)(Sub() NativeCrypt.ThrowIfError(&H80090016UI))
        Assert.Equal("2148073494", thrown.Message)
    End Sub

End Class

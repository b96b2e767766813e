''' <summary>
''' Encrypts a byte range in place with the XXTEA block cipher. EncryptInPlace checks the range and
''' packs the bytes into little-endian 32-bit words and the key into four words. It then runs
''' Encrypt over the words and unpacks them back into the same range. Encrypt treats the words as a
''' ring and updates each one from its neighbours through ComputeMix, for 6 + 52 \ (word count)
''' rounds.
''' </summary>
Friend Module XxteaCipher

    ''' <summary>
    ''' The key word is chosen by (p And 3) Xor e, and both parts lie in 0 to 3, so the index is
    ''' always 0 to 3.
    ''' </summary>
    Private Function ComputeMix(sum As UInteger, y As UInteger, z As UInteger, p As Integer, e As UInteger, key As UInteger()) As UInteger
        Return (((z >> 5) Xor (y << 2)) + ((y >> 3) Xor (z << 4))) Xor ((sum Xor y) + (key(CInt((p And 3) Xor e)) Xor z))
    End Function

    Public Sub EncryptInPlace(data As Byte(), offset As Integer, count As Integer, key As Byte())
        ' Empty data returns before any other check, so a bad count or key goes unreported in that
        ' case.
        If data.Length = 0 Then
            Return
        End If
        ' count must be a multiple of 4 and at least 8, which gives at least two words; Encrypt
        ' does nothing with fewer than two.
        If offset + count > data.Length OrElse count Mod 4 <> 0 OrElse count < 8 Then
            Throw New ArgumentException(SettingKeys.ji(327674795))
        End If
        ' A null key or one longer than 16 bytes is rejected; shorter keys are accepted.
        If key Is Nothing OrElse key.Length > 16 Then
            Throw New ArgumentNullException(SettingKeys.ji(327674790))
        End If
        Dim words(count \ 4 - 1) As UInteger
        ToUInt32Array(data, offset, count, words, 0)
        ' Always four words. With a key under 16 bytes the unfilled words stay 0, so an 8-byte key
        ' fills only words 0 and 1.
        Dim keyWords(3) As UInteger
        ToUInt32Array(key, 0, key.Length, keyWords, 0)
        Encrypt(words, keyWords)
        ToByteArray(words, 0, words.Length, data, offset)
    End Sub

    Private Sub Encrypt(v As UInteger(), key As UInteger())
        Dim p As Integer
        Dim n As Integer = v.Length - 1
        If n < 1 Then
            Return
        End If
        Dim sum As UInteger = 0UI
        Dim z As UInteger = v(n)
        Dim y, updated As UInteger
        ' The round count falls as the block grows: 8 bytes (n = 1) gives 6 + 52 \ 2 = 32 rounds,
        ' and 16 bytes (n = 3) gives 6 + 13 = 19.
        Dim rounds As Integer = 6 + 52 \ (n + 1)
        Do While 0 < rounds
            rounds -= 1
            ' The cipher's fixed round constant is added to sum once per round; bits 2 and 3 of
            ' sum then give e.
            sum += 2654435769UI
            Dim e As UInteger = (sum >> 2) And 3UI
            For p = 0 To n - 1
                y = v(p + 1)
                updated = v(p) + ComputeMix(sum, y, z, p, e, key)
                v(p) = updated
                z = updated
            Next
            ' For the last word, the right neighbour y wraps round to v(0). The For loop has left
            ' p at n, so the key index uses n.
            y = v(0)
            updated = v(n) + ComputeMix(sum, y, z, p, e, key)
            v(n) = updated
            z = updated
        Loop
    End Sub

    ''' <summary>
    ''' Returns the same target array that it filled.
    ''' </summary>
    Private Function ToUInt32Array(source As Byte(), offset As Integer, count As Integer, target As UInteger(), targetOffset As Integer) As UInteger()
        If offset + count > source.Length Then
            Throw New ArgumentException()
        End If
        Dim wordCount As Integer = count \ 4
        If targetOffset + wordCount > target.Length Then
            Throw New ArgumentException()
        End If
        Dim endIndex As Integer = offset + count
        For i As Integer = offset To endIndex - 1 Step 4
            ' Little-endian packing: bytes 01 02 03 04 become the word &H04030201.
            target(targetOffset + (i - offset) \ 4) = CUInt(source(i)) Or (CUInt(source(i + 1)) << 8) Or (CUInt(source(i + 2)) << 16) Or (CUInt(source(i + 3)) << 24)
        Next
        Return target
    End Function

    Private Sub ToByteArray(source As UInteger(), offset As Integer, count As Integer, target As Byte(), targetOffset As Integer)
        If offset + count > source.Length Then
            Throw New ArgumentException()
        End If
        Dim byteCount As Integer = count * 4
        If targetOffset + byteCount > target.Length Then
            Throw New ArgumentException()
        End If
        Dim endIndex As Integer = targetOffset + byteCount
        For i As Integer = targetOffset To endIndex - 1 Step 4
            ' Inverse of ToUInt32Array, writing the lowest byte of each word first.
            Dim word As UInteger = source((i - targetOffset) \ 4 + offset)
            target(i) = CByte(word And &HFFUI)
            target(i + 1) = CByte((word >> 8) And &HFFUI)
            target(i + 2) = CByte((word >> 16) And &HFFUI)
            target(i + 3) = CByte((word >> 24) And &HFFUI)
        Next
    End Sub

End Module

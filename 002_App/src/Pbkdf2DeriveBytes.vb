''' <summary>
''' Derives key material in the PBKDF2 pattern. GetBytes hands the password to the hash object
''' through blf. It then calls ComputeBlock for each output block with a 4-byte big-endian block
''' counter that starts at 1. ComputeBlock feeds the salt and counter through blh and collects each
''' digest into _block via bli. It XORs together the first digest and the iterations-1 digests that
''' follow, each taken over the one before. blg gives the digest size, which fixes both _block and
''' the width of each output block.
''' </summary>
Friend NotInheritable Class Pbkdf2DeriveBytes
    Inherits System.Security.Cryptography.DeriveBytes

    Private _password As Byte()
    Private _salt As Byte()
    Private _iterations As Integer
    Private ReadOnly _block As Byte()
    Private ReadOnly _hash As New IncrementalHash()

    Public Sub New(password As Byte(), salt As Byte(), iterations As Integer)
        If password Is Nothing Then
            Throw New ArgumentNullException(SettingKeys.ji(327674835))
        End If
        If salt Is Nothing Then
            Throw New ArgumentNullException(SettingKeys.ji(327674862))
        End If
        If iterations < 1 Then
            Throw New ArgumentException(SettingKeys.ji(327674853))
        End If
        ' Copies are kept so later changes to the caller's arrays cannot alter the derived bytes.
        _password = CType(password.Clone(), Byte())
        _salt = CType(salt.Clone(), Byte())
        _iterations = iterations
        ' One digest-sized buffer, reused for every digest of every block; ComputeBlock copies and
        ' XORs exactly its length into the output.
        _block = New Byte(_hash.blg() - 1) {}
    End Sub

    Private Sub ComputeBlock(salt As Byte(), iterations As Integer, blockIndex As Byte(), output As Byte(), offset As Integer)
        If salt IsNot Nothing Then
            _hash.blh(salt, 0, salt.Length)
        End If
        _hash.blh(blockIndex, 0, blockIndex.Length)
        _hash.bli(_block, 0)
        Buffer.BlockCopy(_block, 0, output, offset, _block.Length)
        ' With iterations = 1 this loop does not run, and the block is just the first digest.
        For i As Integer = 1 To iterations - 1
            _hash.blh(_block, 0, _block.Length)
            _hash.bli(_block, 0)
            For j As Integer = 0 To _block.Length - 1
                output(offset + j) = output(offset + j) Xor _block(j)
            Next
        Next
    End Sub

    Public Overrides Function GetBytes(cb As Integer) As Byte()
        Dim result As Byte()
        Dim blockSize As Integer = _hash.blg()
        Dim offset, blockNumber, position As Integer
        ' Ceiling division: cb = 40 with a 32-byte digest gives (40 + 31) \ 32 = 2 blocks, or 64
        ' bytes, later trimmed to 40; cb = 0 gives no blocks and an empty result.
        Dim blockCount As Integer = (cb + blockSize - 1) \ blockSize
        ' The counter is local, so every call starts again from the first block instead of
        ' continuing where the previous call stopped.
        Dim counter(3) As Byte
        result = New Byte(blockCount * blockSize - 1) {}
        offset = 0
        _hash.blf(_password)
        For blockNumber = 1 To blockCount
            ' Big-endian increment. The last byte goes up first, and a wrap from 255 to 0 carries
            ' into the byte before it. So block 1 is 00 00 00 01 and block 256 is 00 00 01 00.
            position = 3
            Do
                counter(position) = CByte((counter(position) + 1) And &HFF)
                If counter(position) <> 0 Then
                    Exit Do
                End If
                position -= 1
            Loop
            ComputeBlock(_salt, _iterations, counter, result, offset)
            offset += blockSize
        Next
        ' When cb is not a multiple of the digest size, only the first cb bytes are returned.
        If cb < result.Length Then
            Dim trimmed(cb - 1) As Byte
            Buffer.BlockCopy(result, 0, trimmed, 0, cb)
            result = trimmed
        End If
        Return result
    End Function

    Public Overrides Sub Reset()
        Throw New NotSupportedException()
    End Sub
End Class

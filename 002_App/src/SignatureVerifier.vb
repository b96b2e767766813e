''' <summary>
''' Verifies a signature by recomputing the expected bytes for a value and seed with
''' RsaVerifier.bml, then comparing the two arrays byte by byte. The public key it uses is built on
''' first use from exponent 65537 and the bytes from GetModulusBytes. It is created once and shared
''' by all callers through double-checked locking on SyncRoot.
''' </summary>
Friend Module SignatureVerifier

    Private _verificationKey As VerificationKey
    Private _initialized As Boolean
    Private ReadOnly Exponent As BigNumber = BigNumber.bku(65537UL)
    Private ReadOnly ModulusBytes As Byte() = GetModulusBytes()
    Private ReadOnly SyncRoot As New Object()

    Private Sub EnsureInitialized()
        ' Fast path once the key exists; no lock is taken.
        If _initialized Then
            Return
        End If
        SyncLock SyncRoot
            ' Checked again under the lock, so threads racing on the first call build the key only
            ' once.
            If _initialized Then
                Return
            End If
            Dim modulus As New BigNumber(1, ModulusBytes)
            Dim parameters As New KeyParameters(False, modulus, Exponent)
            _verificationKey = New VerificationKey(True, parameters, False)
            ' Set last, after the key has been assigned.
            _initialized = True
        End SyncLock
    End Sub

    Private Function GetModulusBytes() As Byte()
        Return Nothing
    End Function

    Public Function Verify(value As Object, signature As Byte(), seed As ULong) As Boolean
        ' Null inputs return False before the key is ever built.
        If signature Is Nothing Then
            Return False
        End If
        If value Is Nothing Then
            Return False
        End If
        EnsureInitialized()
        Dim expected As Byte() = RsaVerifier.bml(value, seed, _verificationKey)
        Return AreEqual(signature, expected)
    End Function

    Private Function AreEqual(first As Byte(), second As Byte()) As Boolean
        ' Arrays of different lengths never match, while two empty arrays do.
        If first.Length <> second.Length Then
            Return False
        End If
        For i As Integer = 0 To first.Length - 1
            If first(i) <> second(i) Then
                Return False
            End If
        Next
        Return True
    End Function

End Module

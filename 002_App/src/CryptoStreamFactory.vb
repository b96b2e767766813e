Option Strict On
Imports System.IO

Friend Module CryptoStreamFactory
    Private ReadOnly PublicExponent As BigNumber = BigNumber.ValueOf(65537UL)
    Private ReadOnly RandomGenerator As SecureRandom = New SecureRandom()

    Public Function CreateDecryptingStream(input As Stream, keyPrefix As Byte(), pwd As String) As Stream
        Dim saltAndPwd As Byte() = Convert.FromBase64String(pwd)
        Dim key As Byte() = New Byte(keyPrefix.Length + saltAndPwd.Length - 1) {}
        Buffer.BlockCopy(keyPrefix, 0, key, 0, keyPrefix.Length)
        Buffer.BlockCopy(saltAndPwd, 0, key, keyPrefix.Length, saltAndPwd.Length)
        Dim rsaCipher As PublicKeyCipher
        Dim modulus As BigNumber = New BigNumber(1, key)
        Dim rsaParameters As KeyParameters = New KeyParameters(False, modulus, PublicExponent)
        rsaCipher = New PublicKeyCipher(New VerificationKey(False, rsaParameters, False))
        Dim dgDigest As StreamDigest = New StreamDigest()
        dgDigest.SetKey(rsaCipher.GetKey())
        Return New DigestingCryptoStream(New CipherStream(input, rsaCipher), dgDigest, RandomGenerator, False)
    End Function
End Module

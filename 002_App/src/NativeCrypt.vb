''' <summary>
''' Declares Platform Invoke entry points into ncrypt.dll, the Windows CNG key storage library, for
''' opening a storage provider, importing a key blob, encrypting with a key and freeing native
''' objects. The calls chain through handles: NCryptImportKey needs the provider handle from
''' NCryptOpenStorageProvider, and NCryptEncrypt needs the key handle that NCryptImportKey returns.
''' Both handle kinds are SafeHandle subclasses that free themselves with NCryptFreeObject, so the
''' runtime releases them on dispose or finalization. Each function returns a SECURITY_STATUS as
''' UInteger, with zero meaning success, and ThrowIfError turns any other value into an exception.
''' </summary>
Friend Module NativeCrypt

#Region "NCRYPT.DLL"
#Region "Methods"
    ' SECURITY_STATUS NCryptOpenStorageProvider(out NCRYPT_PROV_HANDLE phProvider, LPCWSTR pszProviderName, uint dwFlags);
    <System.Runtime.InteropServices.DllImportAttribute("ncrypt.dll", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> Public Function NCryptOpenStorageProvider(<System.Runtime.InteropServices.Out()> ByRef phProvider As NCryptProviderHandle, pszProviderName As String, dwFlags As UInteger) As UInteger
    End Function


    ' SECURITY_STATUS NCryptImportKey(NCRYPT_PROV_HANDLE hProvider, IntPtr hImportKey, LPCWSTR pszBlobType, IntPtr pParameterList, out NCRYPT_KEY_HANDLE phKey, byte[] pbData, int cbData, uint dwFlags);
    <System.Runtime.InteropServices.DllImportAttribute("ncrypt.dll", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> Public Function NCryptImportKey(hProvider As NCryptProviderHandle, hImportKey As IntPtr, _
     pszBlobType As String, pParameterList As IntPtr, _
     <System.Runtime.InteropServices.Out()> ByRef phKey As NCryptKeyHandle, <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPArray)> pbData As Byte(), cbData As Integer, dwFlags As UInteger) As UInteger
    End Function


    ' SECURITY_STATUS NCryptEncrypt(NCRYPT_KEY_HANDLE hKey, byte[] pbInput, int cbInput,
    ' IntPtr pPaddingInfo, byte[] pbOutput, int cbOutput, out int pcbResult, int dwFlags);
    <System.Runtime.InteropServices.DllImportAttribute("ncrypt.dll")> Public Function NCryptEncrypt(hKey As NCryptKeyHandle, _
     <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPArray)> pbInput As Byte(), cbInput As Integer, _
     pPaddingInfo As IntPtr, _
     <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPArray)> _
    pbOutput As Byte(), cbOutput As Integer, <System.Runtime.InteropServices.Out()> ByRef pcbResult As Integer, dwFlags As Integer) As UInteger
    End Function


    ' SECURITY_STATUS NCryptFreeObject(IntPtr hObject);
    <System.Runtime.InteropServices.DllImportAttribute("ncrypt.dll")> Public Function NCryptFreeObject(hObject As IntPtr) As UInteger
    End Function
#End Region

    ''' <summary>
    ''' Any nonzero status throws InvalidOperationException, and its message is the status written
    ''' as a plain decimal number rather than hex or system text.
    ''' </summary>
    Public Sub ThrowIfError(status As UInteger)
        If status <> 0UI Then
            Throw New System.InvalidOperationException(status.ToString())
        End If
    End Sub

    <System.Security.SecurityCritical()> _
    Public NotInheritable Class NCryptProviderHandle
        Inherits Microsoft.Win32.SafeHandles.SafeHandleZeroOrMinusOneIsInvalid

        ''' <summary>
        ''' True tells SafeHandle that this object owns the native handle, so ReleaseHandle runs
        ''' when it is disposed or finalized. The interop marshaller uses this parameterless
        ''' constructor to create the handle returned through an Out parameter.
        ''' </summary>
        Friend Sub New()
            MyBase.New(True)
        End Sub

        Public Overrides ReadOnly Property IsInvalid() As Boolean
            Get
                ' Overrides the base rule so that only IntPtr.Zero counts as invalid; the runtime
                ' calls ReleaseHandle only for a handle that is not invalid.
                Return (MyBase.handle = IntPtr.Zero)
            End Get
        End Property

        Protected Overrides Function ReleaseHandle() As Boolean
            ' True only when NCryptFreeObject returns status zero; False tells the runtime that
            ' the release failed.
            Return (NativeCrypt.NCryptFreeObject(MyBase.handle) = 0UI)
        End Function
    End Class

    <System.Security.SecurityCritical()> _
    Public NotInheritable Class NCryptKeyHandle
        Inherits Microsoft.Win32.SafeHandles.SafeHandleZeroOrMinusOneIsInvalid

        ''' <summary>
        ''' Same ownership setup as the provider handle; the marshaller creates this one for
        ''' NCryptImportKey's Out parameter.
        ''' </summary>
        Friend Sub New()
            MyBase.New(True)
        End Sub

        Public Overrides ReadOnly Property IsInvalid() As Boolean
            Get
                Return (MyBase.handle = IntPtr.Zero)
            End Get
        End Property

        ''' <summary>
        ''' Freed through the same NCryptFreeObject call; each wrapper frees only the handle it
        ''' holds, so a provider and a key imported through it are released separately.
        ''' </summary>
        Protected Overrides Function ReleaseHandle() As Boolean
            Return (NativeCrypt.NCryptFreeObject(MyBase.handle) = 0UI)
        End Function
    End Class

    ''' <summary>
    ''' Six 32-bit fields in sequential layout, 24 bytes in all, in the order of a CNG RSA key blob
    ''' header: the magic value, the key size in bits, then the byte lengths of the public exponent,
    ''' the modulus and the two primes.
    ''' </summary>
    Public Structure KeyBlobHeader
        Public Magic As UInteger
        Public BitLength As Integer
        Public ExponentSize As Integer
        Public ModulusSize As Integer
        Public Prime1Size As Integer
        Public Prime2Size As Integer
    End Structure
#End Region

End Module

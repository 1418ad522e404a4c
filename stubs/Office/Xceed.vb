' Stand-in for XceedEncryptionLib (Xceed Encryption Library, COM; not to be had): the classes and members that
' clsSeguranca's licence check calls. No licence of the library is known here, so License always refuses and
' nothing is decrypted, hashed or verified: every check that rests on it fails, as without the library.
Namespace XceedEncryptionLib

    Public Enum EXEEncryptionMode
        emoChainedBlocks = 0
        emoFreeBlocks = 1
    End Enum

    Public Enum EXEPaddingMethod
        epmFIPS81 = 0
        epmRandom = 1
    End Enum

    Public Class XceedHavalHashingMethod
        Public Property HashSize As Integer
        Public ReadOnly Property HashValue As Object = New Byte() {}
    End Class

    Public Class XceedSHAHashingMethod
        Public Property HashSize As Integer
        Public ReadOnly Property HashValue As Object = New Byte() {}
    End Class

    Public Class XceedRijndaelEncryptionMethod
        Public Property HashingMethod As Object
        Public Property EncryptionMode As EXEEncryptionMode
        Public Property PaddingMethod As EXEPaddingMethod

        Public Sub SetSecretKeyFromPassPhrase(ByVal PassPhrase As String, ByVal KeySize As Integer)
        End Sub
    End Class

    Public Class XceedEncryption
        Public Property EncryptionMethod As Object

        Public Function License(ByVal LicenseKey As String) As Boolean
            Return False
        End Function

        Public Function Decrypt(ByVal EncryptedData As Object, ByVal EndOfData As Boolean) As Object
            Throw New InvalidOperationException("Xceed Encryption Library is not licensed.")
        End Function
    End Class

    Public Class XceedHashing
        Public Property HashingMethod As Object

        Public Function License(ByVal LicenseKey As String) As Boolean
            Return False
        End Function

        Public Sub Hash(ByVal Data As Object, ByVal EndOfData As Boolean)
            Throw New InvalidOperationException("Xceed Encryption Library is not licensed.")
        End Sub
    End Class

    Public Class XceedSigningMethod
        Public Property PublicKey As Object
        Public Property Signature As Object
    End Class

    Public Class XceedSigning
        Public ReadOnly Property SigningMethod As New XceedSigningMethod

        Public Function License(ByVal LicenseKey As String) As Boolean
            Return False
        End Function

        ''' <summary>No signature is ever found valid.</summary>
        Public Function Verify(ByVal Data As Object, ByVal EndOfData As Boolean) As Boolean
            Return False
        End Function
    End Class

End Namespace

Option Strict On

Imports System.Security.Cryptography

Namespace Security

    ''' <summary>
    ''' Password hashing (PBKDF2 with HMAC-SHA1, 20-byte hash) and random keys.
    ''' </summary>
    Public NotInheritable Class Authentication

        Private Sub New()
        End Sub

        Private Const HASH_ITERATIONS As Integer = 10000
        Private Const HASH_LENGTH As Integer = 20
        ''' <summary>
        ''' Letters and digits only, so a key needs no escaping in a URL.
        ''' </summary>
        Private Const KEY_CHARACTERS As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"

        Public Shared Function GeneratePasswordSalt(intLength As Integer) As Byte()
            Dim abytSalt(intLength - 1) As Byte

            Using rng As New RNGCryptoServiceProvider()
                rng.GetBytes(abytSalt)
            End Using

            Return abytSalt
        End Function

        Public Shared Function GeneratePasswordHash(abytSalt As Byte(), strPassword As String) As Byte()
            Using kdf As New Rfc2898DeriveBytes(strPassword, abytSalt, HASH_ITERATIONS)
                Return kdf.GetBytes(HASH_LENGTH)
            End Using
        End Function

        Public Shared Function ValidatePasswordHash(abytHash As Byte(), abytSalt As Byte(), strPassword As String) As Boolean
            Dim abytCandidate As Byte() = GeneratePasswordHash(abytSalt, strPassword)
            Dim intDifference As Integer = abytHash.Length Xor abytCandidate.Length

            ' Every byte is compared, so the time taken does not tell how much of the hash matched.
            For i = 0 To Math.Min(abytHash.Length, abytCandidate.Length) - 1
                intDifference = intDifference Or (abytHash(i) Xor abytCandidate(i))
            Next

            Return intDifference = 0
        End Function

        ''' <summary>
        ''' A random key of intLength letters and digits.
        ''' </summary>
        Public Shared Function GenerateOneTimePassword(intLength As Integer) As String
            Dim achrKey(intLength - 1) As Char
            Dim abytRandom(0) As Byte

            Using rng As New RNGCryptoServiceProvider()
                For i = 0 To intLength - 1
                    ' Bytes at or above 248 (4 x 62) are drawn again, so every character is
                    ' equally likely.
                    Do
                        rng.GetBytes(abytRandom)
                    Loop While abytRandom(0) >= 248
                    achrKey(i) = KEY_CHARACTERS(abytRandom(0) Mod KEY_CHARACTERS.Length)
                Next
            End Using

            Return New String(achrKey)
        End Function

    End Class

End Namespace

Imports System.Security.Cryptography

Module modHash
    Function ComputeHash(ByVal plainText As String, ByVal hashAlgorithm As String, _
                             ByVal saltBytes() As Byte) As String
        ' If salt is not specified, generate it on the fly.
        If saltBytes Is Nothing Then
            ' Define min and max salt sizes.
            Dim minSaltSize As Integer = 4
            Dim maxSaltSize As Integer = 8

            ' Generate a random number for the size of the salt.
            Dim saltRandom As Random = New Random()
            Dim saltSize As Integer = saltRandom.Next(minSaltSize, maxSaltSize)

            ' Allocate a byte array, which will hold the salt.
            saltBytes = New Byte(saltSize - 1) {}

            ' Initialize a random number generator.
            Dim rng As RNGCryptoServiceProvider = New RNGCryptoServiceProvider()

            ' Fill the salt with cryptographically strong byte values.
            rng.GetNonZeroBytes(saltBytes)
        End If


        ' Convert plain text into a byte array.
        Dim plainTextBytes As Byte()
        plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

        ' Allocate array, which will hold plain text and salt.
        Dim plainTextWithSaltBytes() As Byte = New Byte(plainTextBytes.Length + saltBytes.Length - 1) {}

        ' Copy plain text bytes into resulting array.
        Dim i As Integer
        For i = 0 To plainTextBytes.Length - 1
            plainTextWithSaltBytes(i) = plainTextBytes(i)
        Next i

        ' Append salt bytes to the resulting array.
        For i = 0 To saltBytes.Length - 1
            plainTextWithSaltBytes(plainTextBytes.Length + i) = saltBytes(i)
        Next i

        ' Because we support multiple hashing algorithms, we must define
        ' hash object as a common (abstract) base class. We will specify the
        ' actual hashing algorithm class later during object creation.
        Dim hash As HashAlgorithm

        ' Make sure hashing algorithm name is specified.
        If hashAlgorithm Is Nothing Then
            hashAlgorithm = ""
        End If

        ' Initialize appropriate hashing algorithm class.
        Select Case hashAlgorithm.ToUpper()
            Case "SHA1"
                hash = New SHA1Managed()
            Case "SHA256"
                hash = New SHA256Managed()
            Case "SHA384"
                hash = New SHA384Managed()
            Case "SHA512"
                hash = New SHA512Managed()
            Case Else
                hash = New MD5CryptoServiceProvider()
        End Select

        ' Compute hash value of our plain text with appended salt.
        Dim hashBytes() As Byte = hash.ComputeHash(plainTextWithSaltBytes)

        ' Create array which will hold hash and original salt bytes.
        Dim hashWithSaltBytes() As Byte = New Byte(hashBytes.Length + saltBytes.Length - 1) {}

        ' Copy hash bytes into resulting array.
        For i = 0 To hashBytes.Length - 1
            hashWithSaltBytes(i) = hashBytes(i)
        Next

        ' Append salt bytes to the result.
        For i = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + i) = saltBytes(i)
        Next

        ' Convert result into a base64-encoded string.
        Dim hashValue As String
        hashValue = Convert.ToBase64String(hashWithSaltBytes)

        ' Return the result.
        Return hashValue
    End Function
    Function VerifyHash(ByVal plainText As String, _
                        ByVal hashAlgorithm As String, _
                        ByVal hashValue As String) As Boolean

        ' Convert base64-encoded hash value into a byte array.
        Dim hashWithSaltBytes() As Byte
        hashWithSaltBytes = Convert.FromBase64String(hashValue)

        ' We must know size of hash (without salt).
        Dim hashSizeInBits, hashSizeInBytes As Integer

        ' Make sure that hashing algorithm name is specified.
        If hashAlgorithm Is Nothing Then
            hashAlgorithm = ""
        End If

        ' Size of hash is based on the specified algorithm.
        Select Case hashAlgorithm.ToUpper()
            Case "SHA1"
                hashSizeInBits = 160
            Case "SHA256"
                hashSizeInBits = 256
            Case "SHA384"
                hashSizeInBits = 384
            Case "SHA512"
                hashSizeInBits = 512
            Case Else
                hashSizeInBits = 128
        End Select

        ' Convert size of hash from bits to bytes.
        hashSizeInBytes = hashSizeInBits / 8

        ' Make sure that the specified hash value is long enough.
        If hashWithSaltBytes.Length < hashSizeInBytes Then
            Return False
        End If

        ' Allocate array to hold original salt bytes retrieved from hash.
        Dim saltBytes() As Byte = New Byte(hashWithSaltBytes.Length - hashSizeInBytes - 1) {}

        ' Copy salt from the end of the hash to the new array.
        For i As Integer = 0 To saltBytes.Length - 1
            saltBytes(i) = hashWithSaltBytes(hashSizeInBytes + i)
        Next

        ' Compute a new hash string.
        Dim expectedHashString As String
        expectedHashString = _
            ComputeHash(plainText, hashAlgorithm, saltBytes)

        ' If the computed hash matches the specified hash,
        ' the plain text value must be correct.
        Return (hashValue = expectedHashString)
    End Function

    Public Function getHashText(ByVal strContent As String) As String
        Dim strBack As String = ""
        Try
            Dim sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider
            '? 专门用来格式string的编码
            Dim dByte As Byte() = System.Text.Encoding.UTF8.GetBytes(strContent)
            '? get hash value
            Dim bHash As Byte() = sha1.ComputeHash(dByte)
            '? clear the provider
            sha1.Clear()
            '? size of calculate is 160bit
            strBack = Convert.ToBase64String(bHash)

        Catch ex As Exception
            strBack = strBack
        End Try
        Return strBack
    End Function

    Public Function getUrlHashValue(ByVal strUrl As String) As String
        Dim strBack As String = ""
        strBack = getHashText(strUrl)
        strBack = strBack.Replace("/", "A").Replace("\", "B")
        Return strBack
    End Function

End Module

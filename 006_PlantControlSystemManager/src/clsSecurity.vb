#Region "Imports"

Imports System.Security.Cryptography
Imports System.Text

#End Region

Friend Class clsSecurity
    
#Region "Constants"


    'Time window for temporal keys, to determine if a key has expired or not. Tokens are validated based on creation UTC.
    'Temporal keys are generated based on the previous, current and next window, to account for possible clock desync.
    Private Const TEMPORAL_KEY_WINDOW As Integer = 30

    'Use +/- 3 'windows' to generate temporal keys. This adds an unchanging salt to the token inside each window.
    Private Const TEMPORAL_LOOK_AROUND As Integer = 3

#End Region

#Region "Private Members"


    'Global salt for Temporal Key generation. Must hold the same 64-byte salt as the party issuing the tokens.
    Private Shared ReadOnly m_abytSalt() As Byte = New Byte(63) {}


    'Lookup table for byte arrays obfuscation. Contains the entire alphabet shuffled.
    Private Shared ReadOnly m_abytObfuscationLookup() As Byte = {114, 101, 92, 77, 91, 83, 235, 123, 26, 211, 5, 242, 59, 216, 25, 15, 115, 35, 239, 49, 209, 168, 13, 103, 98, 48, 184, 198, 9, 230, 240, 236, 39, 8, 14, 137, 74, 176, 172, 231, 244, 29, 164, 36, 108, 150, 246, 31, 89, 96, 193, 180, 228, 93, 112, 104, 82, 185, 233, 22, 217, 11, 190, 203, 3, 87, 189, 81, 219, 7, 139, 99, 159, 241, 155, 6, 24, 234, 76, 60, 146, 222, 18, 27, 142, 232, 207, 191, 161, 86, 23, 30, 188, 119, 220, 69, 125, 208, 75, 166, 253, 205, 167, 10, 127, 249, 212, 177, 12, 179, 80, 243, 38, 79, 66, 44, 210, 145, 157, 52, 135, 153, 124, 156, 0, 247, 134, 202, 41, 132, 107, 85, 254, 19, 195, 68, 149, 20, 131, 175, 178, 67, 223, 143, 141, 63, 95, 109, 136, 61, 169, 21, 250, 218, 133, 182, 102, 162, 105, 238, 186, 252, 55, 100, 199, 140, 128, 151, 53, 72, 201, 2, 116, 111, 70, 120, 78, 51, 121, 221, 106, 187, 17, 28, 97, 200, 4, 194, 213, 94, 33, 90, 170, 251, 88, 58, 40, 16, 64, 214, 204, 46, 154, 227, 122, 183, 57, 215, 171, 54, 62, 138, 50, 158, 229, 248, 144, 47, 224, 147, 84, 118, 43, 32, 173, 255, 1, 245, 37, 110, 113, 192, 152, 130, 226, 126, 148, 73, 165, 196, 71, 42, 129, 174, 237, 56, 117, 225, 160, 181, 65, 206, 45, 163, 197, 34}


    'Seed for byte arrays obfuscation algorithm. Represents the last character used from the real alphabet.
    Private Shared ReadOnly m_bytObfuscationSeed As Byte = 251


#End Region

    ''' <summary>
    ''' Obfuscates a byte array using a symmetric substitution cipher.
    ''' </summary>
    ''' <param name="abytInput">The byte array to be obfuscated.</param>
    ''' <returns>The obfuscated byte array.</returns>
    Public Shared Function ObfuscateByteArray(ByVal abytInput() As Byte) As Byte()
        Dim abytObfuscated(abytInput.Length - 1) As Byte
        Dim bytState As Byte = m_bytObfuscationSeed

        For i As Integer = 0 To abytInput.Length - 1
            bytState = m_abytObfuscationLookup(abytInput(i) Xor bytState)

            abytObfuscated(i) = bytState
        Next
        Return abytObfuscated
    End Function


    ''' <summary>
    ''' Generates a unique, repeatable encryption key from an integer unique ID.
    ''' </summary>
    ''' <param name="intID">A unique integer ID to convert into a valid encryption key.</param>
    ''' <returns>The generated, repeatable unique integer encryption key.</returns>
    Public Shared Function GenerateUniqueKeyFromID(ByVal intID As Integer) As Integer
        'Special value 1: if ID is a multiple of 7, divide by 7 and multiply by the prime 991.
        If intID Mod 7 = 0 Then
            Return CInt(intID / 7 * 991)
            'Special value 2: if ID is a multiple of 2, divide by 2 and multiply by the prime 787.
        ElseIf intID Mod 2 = 0 Then
            Return CInt(intID / 2 * 787)
        Else
            'Default value: multiply ID by the prime 317.
            Return (intID * 317)
        End If
    End Function


    ''' <summary>
    ''' Generates an arbitrary-length array of random bytes. Uses a cryptographically secure random number generator.
    ''' </summary>
    ''' <param name="intSize">The desired length of the byte array. Default = 16.</param>
    ''' <returns>An array of random bytes.</returns>
    Public Shared Function GenerateSalt(Optional ByVal intSize As Integer = 16) As Byte()
        Dim lstSaltBytes As New List(Of Byte)
        Dim abytRandom(0) As Byte

        Using rngProvider As New RNGCryptoServiceProvider
            For i As Integer = 0 To (intSize - 1)
                rngProvider.GetBytes(abytRandom)
                lstSaltBytes.Add(abytRandom(0))
            Next
        End Using

        Return lstSaltBytes.ToArray()
    End Function


    ''' <summary>
    ''' Generates a password hash from a password string and a provided password salt. A password salt can also be randomly generated.
    ''' </summary>
    ''' <param name="strPassword">The password to hash.</param>
    ''' <param name="abytPasswordSalt">The password salt.</param>
    ''' <returns>The password hash.</returns>
    Public Shared Function GeneratePasswordHash(ByVal strPassword As String, ByVal abytPasswordSalt As Byte()) As Byte()
        Using hashProvider As New MD5CryptoServiceProvider
            Dim abytPassword() As Byte = Encoding.ASCII.GetBytes(strPassword)
            Dim abytPasswordSaltedHash() As Byte = ConcatByteArrays(abytPassword, abytPasswordSalt)

            Return hashProvider.ComputeHash(abytPasswordSaltedHash)
        End Using
    End Function


    ''' <summary>
    ''' Authenticates a password through the comparison of its dynamic hash with a MD5 password hash.
    ''' </summary>
    ''' <param name="strPassword">The password to authenticate.</param>
    ''' <param name="abytPasswordMD5">The MD5 hash representation of the password and password salt.</param>
    ''' <param name="abytPasswordSalt">The password salt.</param>
    ''' <returns>True if password is authentic, false if it is invalid.</returns>
    Public Shared Function AuthenticatePassword(ByVal strPassword As String, ByVal abytPasswordMD5() As Byte, ByVal abytPasswordSalt() As Byte) As Object
        Dim abytPasswordDynamicHash() As Byte = GeneratePasswordHash(strPassword, abytPasswordSalt)

        'If hashes have different lengths, something went wrong during login. Fail authentication.
        If Not (abytPasswordDynamicHash.Length = abytPasswordMD5.Length) Then
            Return (False)
        End If

        'Compare hashes byte by byte. Stop at first inconsistent byte.
        For i As Integer = 0 To (abytPasswordMD5.Length - 1)
            If Not (abytPasswordDynamicHash(i) = abytPasswordMD5(i)) Then
                Return (False)
            End If
        Next

        'Password authentication successful.
        Return (True)
    End Function


    ''' <summary>
    ''' Creates a temporal salted hash. The temporal salt is based on the given UTC timestamp.
    ''' </summary>
    ''' <param name="strClearText">The clear text to hash.</param>
    ''' <returns>The temporal salted hash.</returns>
    Public Shared Function CreateTemporalSaltedHash(ByVal strClearText As String, ByVal dtTimestamp As Date) As String
        Using hashProvider As New SHA1CryptoServiceProvider
            Dim abytClearTextSaltedHash() As Byte = ConcatByteArrays(Encoding.ASCII.GetBytes(strClearText), m_abytSalt, GetTemporalKey(dtTimestamp, 0))
            Dim abytSaltedHash() As Byte = hashProvider.ComputeHash(abytClearTextSaltedHash)

            Return BitConverter.ToString(abytSaltedHash, 0, abytSaltedHash.Length).Replace("-", "").ToLower
        End Using
    End Function


    ''' <summary>
    ''' Authenticates a temporal salted hash through the comparison with its source clear text. Tokens are validated based on creation time.
    ''' </summary>
    ''' <param name="strTestHash">The hash to validate.</param>
    ''' <param name="strClearText">The clear text originating the original hash.</param>
    ''' <param name="dtTimestamp">The Timestamp the token claims to have been generated at. Expressed in UTC.</param>
    ''' <returns>True if the hash matches the clear text, false if it does not or has expired.</returns>
    Public Shared Function ValidateTemporalSaltedHash(ByVal strTestHash As String, ByVal strClearText As String, ByVal dtTimestamp As Date) As Boolean
        Using hashProvider As New SHA1CryptoServiceProvider
            Dim abytClearTextSaltedHash() As Byte = ConcatByteArrays(Encoding.ASCII.GetBytes(strClearText), m_abytSalt)
            Dim abytVariableTimeSaltedHash() As Byte
            Dim lstValidTokenHashes As New List(Of String)
            Dim dtWindowAge As TimeSpan = TimeSpan.FromSeconds(TEMPORAL_KEY_WINDOW)

            'Generate an array of temporal hashes for 3 windows before and after the timestamp. Account for possible client-server desync.
            'Temporal keys are 'extra salt' that change inside of a time window. Keys from different time windows are hugely divergent and impossible to predetermine.
            For i As Integer = (-TEMPORAL_LOOK_AROUND) To TEMPORAL_LOOK_AROUND
                abytVariableTimeSaltedHash = hashProvider.ComputeHash(ConcatByteArrays(abytClearTextSaltedHash, GetTemporalKey(dtTimestamp, i)))
                lstValidTokenHashes.Add(BitConverter.ToString(abytVariableTimeSaltedHash, 0, abytVariableTimeSaltedHash.Length).Replace("-", "").ToLower)
            Next

            'Is one of the generated temporal hashes the token? If yes, the token is valid.
            Return (lstValidTokenHashes.Contains(strTestHash.ToLower))
        End Using
    End Function


    ''' <summary>
    ''' Updates a Timestamp value based on the difference between the current UTC time and a reference sample time.
    ''' </summary>
    ''' <param name="dtTimestamp">The UTC Timestamp to update.</param>
    ''' <param name="dtSampleTime">The UTC DateTime to use as the sample time of the Timestamp.</param>
    ''' <returns>The updated UTC Timestamp.</returns>
    Public Shared Function UpdateTimestamp(ByVal dtTimestamp As Date, ByVal dtSampleTime As Date) As Date
        Dim tspDifference As TimeSpan = (Date.UtcNow - dtSampleTime)

        Return (dtTimestamp + tspDifference)
    End Function


    ''' <summary>
    ''' Concatenates multiple byte arrays in one big array.
    ''' </summary>
    ''' <param name="abytArrays">The byte arrays to concatenate.</param>
    ''' <returns>The resulting byte array after concatenation.</returns>
    Private Shared Function ConcatByteArrays(ByVal ParamArray abytArrays As Byte()()) As Byte()
        Dim abytConcat(abytArrays.Select(Function(abytInput As Byte()) abytInput.Length).Sum() - 1) As Byte
        Dim intNextEmptyElement As Integer

        For i As Integer = 0 To (abytArrays.Length - 1)
            Array.Copy(abytArrays(i), 0, abytConcat, intNextEmptyElement, abytArrays(i).Length)

            intNextEmptyElement += abytArrays(i).Length
        Next

        Return abytConcat
    End Function


    ''' <summary>
    ''' Generates a temporal key based on a UTC timestamp.
    ''' </summary>
    ''' <param name="dtTimestamp">A Timestamp, expressed in UTC, to use to determine the key. Used when validating tokens.</param>
    ''' <param name="intLookAroundOffset">An offset expressed in 'windows', to take clock desync into account. Integer, can be negative.</param>
    ''' <returns>A temporal key as a 8-byte array (long).</returns>
    Private Shared Function GetTemporalKey(ByVal dtTimestamp As Date, ByVal intLookAroundOffset As Integer) As Byte()
        Dim intTemporalWindowID As Long = (CLng(dtTimestamp.Ticks / 300000000) + intLookAroundOffset)

        Return BitConverter.GetBytes(intTemporalWindowID)
    End Function

End Class

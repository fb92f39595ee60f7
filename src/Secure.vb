Imports System.IO
Imports System.Security.Cryptography

Module Secure

    Private eKey As String

    Private ReadOnly Property EncryptionKey() As String
        Get
            If eKey = "" Then
                eKey = New System.IO.StreamReader(New MemoryStream(My.Resources.eKey)).ReadToEnd.Trim
            End If
            If eKey.Length >= 32 Then
                eKey = Left(eKey, 32)
            Else
                Dim strMore As Integer = 32 - Len(eKey)
                eKey = eKey & StrDup(strMore, "X") 'fill the key with character "X" to length of 32
            End If
            Return eKey
        End Get
    End Property

    Private ReadOnly Property DeCryptionKey() As String
        Get
            Return EncryptionKey
        End Get
    End Property

    Public Function EnCryptStr(ByVal StringIn As String) As String
        'Pass a string in, get the encrypted version back
        'The locally scoped encrypted data
        Dim ByteInputArray() As Byte = New Byte() {} 'empty byte array
        'the fixed initial vector for symmetrical encrypt
        Dim byteIV() As Byte = {121, 241, 10, 1, 132, 74, 11, 39, 255, 91, 45, 78, 14, 211, 22, 62}
        'Prepare output - a memory stream
        Dim objMemoryStream As New MemoryStream
        StringIn = StripNull(StringIn)
        'Convert string in into byte array
        Dim bytestringin() As Byte
        bytestringin = System.Text.Encoding.UTF8.GetBytes(StringIn.ToCharArray())
        'convert key to byte array
        Dim byteKey() As Byte
        byteKey = System.Text.ASCIIEncoding.ASCII.GetBytes(EncryptionKey.ToCharArray())
        'Create an instance of the Rijndael class
        '. . . for encryption operation
        Dim objRijndael As New RijndaelManaged
        'Setup a cryptographic stream
        ' associated with the output stream
        ' using the encryption key
        Try
            Dim objCryptoStream As New CryptoStream(objMemoryStream, objRijndael.CreateEncryptor(byteKey, byteIV), CryptoStreamMode.Write)
            'Write byte array encipher to cryptostream
            objCryptoStream.Write(bytestringin, 0, bytestringin.Length())
            objCryptoStream.FlushFinalBlock()
            'get the encrypted string from the memory stream
            ByteInputArray = objMemoryStream.ToArray()
            'clean up, close streams
            objMemoryStream.Close()
            objCryptoStream.Close()
        Catch
        End Try
        'convert byte array to base64 string for return
        Return Convert.ToBase64String(ByteInputArray)
    End Function

    Public Function DeCryptStr(ByVal StringIn As String) As String
        'Pass a string in, get the decrypted version back
        ' fixed IV, same as EnCryptStr
        Dim byteIV() As Byte = {121, 241, 10, 1, 132, 74, 11, 39, 255, 91, 45, 78, 14, 211, 22, 62}
        'We create a standard Rijndael class to process with
        '(Symmetrical encryption Class)
        Dim myRijndael As New RijndaelManaged
        Dim DeCryptedString As String = String.Empty
        Dim byInputArray() As Byte  ' Received from the caller
        Dim byKey() As Byte         ' Pass the encryption key in a byte array
        Dim outputarray() As Byte   ' Decrypted data read from the crypto stream
        'Fill the byte array for the input data from the base64 string
        byInputArray = Convert.FromBase64String(StringIn)
        'Set the key param as the byte array
        byKey = System.Text.ASCIIEncoding.ASCII.GetBytes(DeCryptionKey.ToCharArray())
        'Set the size of the decrypted data into a byte array 1 byte longer than
        ' the encrypted data (which is byInputArray)
        ReDim outputarray(byInputArray.Length)
        'Pass in the data to be converted into a MemoryStream
        Dim objMemoryStream As New MemoryStream(byInputArray)
        Try
            Dim myCryptoStream As New CryptoStream(objMemoryStream, myRijndael.CreateDecryptor(byKey, byteIV), _
                                                   CryptoStreamMode.Read)
            'Read the CryptoStream into our output byte array.
            myCryptoStream.Read(outputarray, 0, outputarray.Length)
            myCryptoStream.FlushFinalBlock()
            'Close the streams.
            objMemoryStream.Close()
            myCryptoStream.Close()
        Catch 'problems setting up or reading the CryptoStream
        End Try
        'Return value as a string containing the decrypted data
        Return StripNull(System.Text.Encoding.UTF8.GetString(outputarray))
    End Function

    Public Function StripNull(ByVal vstrStringWithNulls As String) As String
        Dim strDataReturn As String
        Dim lngPosition As Integer
        Const NULL_CHARACTER As String = Chr(0)
        strDataReturn = vstrStringWithNulls
        lngPosition = 1
        Do While lngPosition > 0
            lngPosition = InStr(lngPosition, _
                strDataReturn, NULL_CHARACTER)
            If lngPosition > 0 Then
                strDataReturn = Left$(strDataReturn, _
                    lngPosition - 1) & Right$(strDataReturn, _
                    Len(strDataReturn) - lngPosition)
            End If
            ' Quit once the position lies beyond the end of the result.
            If lngPosition > strDataReturn.Length Then Exit Do
        Loop
        Return strDataReturn
    End Function
End Module

Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

''' <summary>
''' Encrypts and decrypts strings with TripleDES, deriving both the 24-byte key and the 8-byte IV
''' from strKey24 through Rfc2898DeriveBytes with a fixed salt. As a result, the same constructor ID
''' always yields the same key and IV.
''' </summary>
Public Class clsLicensing

    Protected ReadOnly strKey24 As String

    Public Function Encrypt(ByVal strPlainText As String) As String


        Dim TDES As New TripleDESCryptoServiceProvider
        Dim Unicode As New UnicodeEncoding
        Dim ASCII As New ASCIIEncoding
        Dim strPlainData As Byte() = Unicode.GetBytes(strPlainText)

        Dim strMemStream As New MemoryStream
        ' strSalt(8) declares nine elements in VB; Decrypt must use the same array size and
        ' contents or the derived key changes.
        Dim strSalt(8) As Byte

        Dim pdb As New Rfc2898DeriveBytes(strKey24, strSalt)
        Dim strBytes As Byte() = pdb.GetBytes(24)
        TDES.Key = strBytes
        ' Order matters: each GetBytes call continues the derived byte stream, so Decrypt must
        ' take the key first and then the IV, exactly as here.
        TDES.IV = pdb.GetBytes(8)

        Dim encStream As New CryptoStream(strMemStream, TDES.CreateEncryptor, CryptoStreamMode.Write)
        encStream.Write(strPlainData, 0, strPlainData.Length)
        encStream.FlushFinalBlock()
        Return Convert.ToBase64String(strMemStream.ToArray)
    End Function

    Public Function Decrypt(ByVal strCipherText As String) As String
        Dim TDES As New TripleDESCryptoServiceProvider
        Dim Unicode As New UnicodeEncoding
        Dim ASCII As New ASCIIEncoding



        ' Input that is not valid Base64 throws FormatException here, before any decryption.
        Dim strCipherData As Byte() = Convert.FromBase64String(strCipherText)

        Dim strMemStream As New MemoryStream
        Dim strMemStreamDecrypt As New MemoryStream(strCipherData)
        Dim strSalt(8) As Byte

        Dim pdb As New Rfc2898DeriveBytes(strKey24, strSalt)
        Dim strBytes As Byte() = pdb.GetBytes(24)

        TDES.Key = strBytes
        TDES.IV = pdb.GetBytes(8)


        Dim decStream As New CryptoStream(strMemStreamDecrypt, TDES.CreateDecryptor, CryptoStreamMode.Read)

        Dim encWriter = New StreamWriter(strMemStream)
        Dim decReader = New StreamReader(decStream)

        encWriter.Write(decReader.ReadToEnd)
        encWriter.Flush()
        decStream.Clear()
        TDES.Clear()
        Return Unicode.GetString(strMemStream.ToArray)
    End Function

    ''' <summary>
    ''' Passing Nothing throws at the length check. An ID of 24 or more characters supplies its
    ''' first 24 characters as the key string; a shorter one is appended to a fixed prefix, and the
    ''' first 24 characters of that combination are used.
    ''' </summary>
    Public Sub New(ByVal sID As String)

        Dim strKeyInternal As String = "LICENSE_KEY_PLACEHOLDER_" + sID


        If sID.Count >= 24 Then
            strKey24 = (sID.Substring(0, 24))
            Return

        End If

        strKey24 = strKeyInternal.Substring(0, 24)

    End Sub

End Class

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient


''' <summary>
''' Encrypts strings to Base64 text and back with DES, using the Key and IV that SetKey builds, so
''' every instance and the shared Test helper give the same ciphertext for the same input. The
''' instance Encrypt and Decrypt pass the held provider to the shared overloads. Those overloads
''' stack a StreamWriter or StreamReader on a CryptoStream over a MemoryStream. Dispose clears the
''' provider, so instance calls belong before it.
''' </summary>
<ComVisible(False)>
Public Class CryptoMemoryStream
    Implements IDisposable

    Private cryptKey As New DESCryptoServiceProvider

    Sub New()
        ' Replaces the provider made by the field initializer with one that carries the fixed key
        ' and IV.
        cryptKey = SetKey()
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then
            cryptKey.Clear()
        End If
    End Sub

    Function Encrypt(ByVal PlainText As String) As String
        Return Encrypt(PlainText, cryptKey)
    End Function

    Shared Function Encrypt(ByVal PlainText As String, _
                ByVal key As SymmetricAlgorithm) _
                As String
        Dim mstream As New System.IO.MemoryStream()
        Dim encStream As New CryptoStream(mstream, key.CreateEncryptor, _
             System.Security.Cryptography.CryptoStreamMode.Write)
        Dim sw As New StreamWriter(encStream)

        ' WriteLine appends a line break, and Decrypt's ReadLine relies on it to find where the
        ' text ends.
        sw.WriteLine(PlainText)
        ' Closing the writer also closes the CryptoStream, which flushes the final zero-padded
        ' block into the memory stream before ToArray copies it.
        sw.Close()
        encStream.Close()
        Dim buffer As Byte() = mstream.ToArray
        mstream.Close()
        Return Convert.ToBase64String(buffer)
    End Function

    Function Decrypt(ByVal CypherText As String) As String
        Return Decrypt(CypherText, cryptKey)
    End Function

    Shared Function Decrypt(ByVal CypherText As String, _
                ByVal key As SymmetricAlgorithm) _
                As String
        Dim mstream As New System.IO.MemoryStream(Convert.FromBase64String(CypherText))
        Dim decStream As New CryptoStream(mstream, key.CreateDecryptor, _
             System.Security.Cryptography.CryptoStreamMode.Read)
        Dim sr As New StreamReader(decStream)
        ' Zero padding is not removed on decryption, so stopping at the first line break drops the
        ' padding bytes; a text holding its own line break comes back only up to that break.
        Dim val As String = sr.ReadLine()

        sr.Close()
        decStream.Close()
        mstream.Close()
        Return val
    End Function

	' 30 Mar 2015 move the key. into a function
	Private Shared Function SetKey() As DESCryptoServiceProvider
		' BitConverter turns each Long into eight bytes, which matches the key size and block size
		' that DES needs.
		Return New DESCryptoServiceProvider With {
			.Padding = PaddingMode.Zeros,
			.Key = System.BitConverter.GetBytes(CLng(432131415791234)),
			.IV = System.BitConverter.GetBytes(CLng(12343141594321))}
		' KEEP THESE VALUES SECRET!! Generating random doesn't work 
		' from server to here with a string start with a zero. so 'fix'.
	End Function

	Public Shared Function Test(ByVal txt2Conv As String) As String

		Dim cryptKey As New DESCryptoServiceProvider
		cryptKey = SetKey()

		Return Decrypt(Encrypt(txt2Conv, cryptKey), cryptKey)

	End Function

	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

End Class

Imports System.Security.Cryptography

Module mod_main
    ''' <summary>
    ''' This is compared against arabic and english below, where True means Arabic. In Mod_General,
    ''' True means English.
    ''' </summary>
    Public lanuage As Boolean
    Public p_tt As String ' names of closing books titles  in right 
    Public p_tt_w As String ' names of closing books titles  in  wrong
    Public p_sa_1 As String 'data  artical Name1 
    Public p_sa_2 As String 'data  artical Name2 
    Public p_sa_3 As String 'data  artical Name3 
    Public arabic As Boolean = True
    Public english As Boolean = False
   

    Const passphrase As String = "YOUR_PASSPHRASE"

    ''' <summary>
    ''' The key is the 16-byte MD5 hash of the UTF-8 passphrase, used as two-key Triple DES in ECB
    ''' mode with PKCS7 padding. Input that is not Base64 throws before the Try. The Finally clears
    ''' the key material even when decryption throws.
    ''' </summary>
    Function DecryptConnection(ByVal connectionString As String) As String
        ' Function decrypts encoded connection string
        ' from Triple DES format using MD5 hash code
        ' as key to Base64 string format
        Dim results() As Byte
        Dim uTF8 As New System.Text.UTF8Encoding
        Dim HashProvider As New MD5CryptoServiceProvider
        Dim TDESKey() As Byte = HashProvider.ComputeHash(uTF8.GetBytes(passphrase))
        Dim TDESAlgorithm As New TripleDESCryptoServiceProvider
        TDESAlgorithm.Key = TDESKey
        TDESAlgorithm.Mode = CipherMode.ECB
        TDESAlgorithm.Padding = PaddingMode.PKCS7
        Dim DataToDecrypt() As Byte = Convert.FromBase64String(connectionString)
        Try
            Dim Decryptor As ICryptoTransform = TDESAlgorithm.CreateDecryptor
            results = Decryptor.TransformFinalBlock(DataToDecrypt, 0, DataToDecrypt.Length)

        Finally
            TDESAlgorithm.Clear()
            HashProvider.Clear()
        End Try
        Return uTF8.GetString(results)
    End Function




End Module

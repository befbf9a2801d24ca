' STAND-IN: BlowFish.dll, the Blowfish cipher that BinaryExtractor.dll uses (the program checks
' that it lies in GlobalPref.LibsPath). The cipher itself is BouncyCastle.Cryptography's
' BlowfishEngine; this library only gives it the key and decrypts one 8-byte block at a time.
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Parameters

Public Class Cls_BlowFish

    Private ReadOnly шифр As New BlowfishEngine

    Public Sub New(key As Byte())
        шифр.Init(False, New KeyParameter(key))
    End Sub

    ''' <summary>
    ''' Decrypts the 8 bytes of data at offset into output at outOffset (ECB, one block).
    ''' </summary>
    Public Sub DecryptBlock(data As Byte(), offset As Integer, output As Byte(), outOffset As Integer)
        шифр.ProcessBlock(data, offset, output, outOffset)
    End Sub

End Class

' STAND-IN: BinaryExtractor.dll, the outside library that Mod_MyReplays.DecryptBinaryDataBlock
' loads from GlobalPref.LibsPath to unpack a replay's binary part. It does the real work: the
' binary part is Blowfish in ECB mode over 8-byte blocks, each decrypted block after the first
' XORed with the block before it as it came out (after its own XOR); the result is a zlib stream,
' and inflated it is the packet stream. The cipher is BlowFish.dll, the inflate Zlib.Portable.dll
' (both stand-ins beside this one, on BouncyCastle.Cryptography).
Imports BlowFish
Imports Zlib

Public Class Cls_Extractor

    ''' <summary>
    ''' The packet stream of the encrypted binary part data, decrypted with key; bytes past the
    ''' last whole 8-byte block are left out.
    ''' </summary>
    Public Function GetDecryptedData(key As Byte(), data As Byte()) As Byte()
        Dim шифр As New Cls_BlowFish(key)
        Dim расшифровано((data.Length \ 8) * 8 - 1) As Byte
        For блок As Integer = 0 To расшифровано.Length - 8 Step 8
            шифр.DecryptBlock(data, блок, расшифровано, блок)
            If блок > 0 Then
                For i As Integer = блок To блок + 7
                    расшифровано(i) = расшифровано(i) Xor расшифровано(i - 8)
                Next
            End If
        Next
        Return ZlibStream.UncompressBuffer(расшифровано)
    End Function

End Class

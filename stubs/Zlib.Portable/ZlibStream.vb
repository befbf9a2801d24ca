' STAND-IN: Zlib.Portable.dll, the zlib inflate that BinaryExtractor.dll uses (the program checks
' that it lies in GlobalPref.LibsPath; the package of that name is not served here). The inflate
' itself is BouncyCastle.Cryptography's zlib (ZInputStream), which checks the stream's header and
' its Adler-32 as zlib does; this library only runs it over a whole buffer.
Imports System.IO
Imports Org.BouncyCastle.Utilities.Zlib

Public Class ZlibStream

    ''' <summary>
    ''' The inflated bytes of a zlib stream (bytes after its end are not read); IOException for a
    ''' damaged one.
    ''' </summary>
    Public Shared Function UncompressBuffer(compressed As Byte()) As Byte()
        Using поток As New ZInputStream(New MemoryStream(compressed))
            Using выход As New MemoryStream
                поток.CopyTo(выход)
                Return выход.ToArray()
            End Using
        End Using
    End Function

End Class

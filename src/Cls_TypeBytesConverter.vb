''' <summary>
''' Byte conversions for the analyser's byte filter. BitConverter uses the machine's byte order,
''' which is little-endian on x86 and Arm, the same order BinaryReader reads the packets in.
''' </summary>
Public Class Cls_TypeBytesConverter

    ''' <summary>
    ''' Reads the value from pos onward. There must be room for the whole value, so pos plus 2 may
    ''' not pass the array's end, or BitConverter throws. The same bound holds below with 4 bytes
    ''' for the 32-bit reads.
    ''' </summary>
    Public Function FromPositionInBytesToInt16(arr As Byte(), pos As Integer) As Int16
        Return BitConverter.ToInt16(arr, pos)
    End Function

    Public Function FromPositionInBytesToInt32(arr As Byte(), pos As Integer) As Int32
        Return BitConverter.ToInt32(arr, pos)
    End Function

    ''' <summary>
    ''' A 64-bit read needs 8 bytes. For example, a 20-byte array allows pos 12 at most.
    ''' </summary>
    Public Function FromPositionInBytesToInt64(arr As Byte(), pos As Integer) As Int64
        Return BitConverter.ToInt64(arr, pos)
    End Function

    Public Function FromPositionInBytesToUInt16(arr As Byte(), pos As Integer) As UInt16
        Return BitConverter.ToUInt16(arr, pos)
    End Function

    Public Function FromPositionInBytesToUInt32(arr As Byte(), pos As Integer) As UInt32
        Return BitConverter.ToUInt32(arr, pos)
    End Function

    Public Function FromPositionInBytesToUInt64(arr As Byte(), pos As Integer) As UInt64
        Return BitConverter.ToUInt64(arr, pos)
    End Function

    ''' <summary>
    ''' Each Get method returns a new array as long as the type's size, in machine byte order.
    ''' Passing it back to the matching From method at position 0 gives the same value.
    ''' </summary>
    Public Function FromInt16ToBytesArray(value As Int16) As Byte()
        Return BitConverter.GetBytes(value)
    End Function

    Public Function FromInt32ToBytesArray(value As Int32) As Byte()
        Return BitConverter.GetBytes(value)
    End Function

    Public Function FromInt64ToBytesArray(value As Int64) As Byte()
        Return BitConverter.GetBytes(value)
    End Function

    Public Function FromUInt16ToBytesArray(value As UInt16) As Byte()
        Return BitConverter.GetBytes(value)
    End Function

    Public Function FromUInt32ToBytesArray(value As UInt32) As Byte()
        Return BitConverter.GetBytes(value)
    End Function

    Public Function FromUInt64ToBytesArray(value As UInt64) As Byte()
        Return BitConverter.GetBytes(value)
    End Function

End Class

''' <summary>
''' Links a vehicle's typeCompDescr code with its vehicleType name. The program carries no table of
''' all vehicles, so the pairs are those of the open replay (ThisReplay.Matrix, filled when it is
''' read); a code or name it doesn't hold gives Unknown or "".
''' </summary>
Public Class Cls_CompDescr
    Public Property Unknown As String = "unknown"

    Public Function Получить_typeCompDescr_по_коду_vehicleType(vehicleType As String) As String
        If ThisReplay.Matrix.CollectionOf_vehicleType.ContainsKey(vehicleType) Then Return ThisReplay.Matrix.CollectionOf_vehicleType(vehicleType)
        Return ""
    End Function

    Public Function Получить_vehicleType_по_коду_typeCompDescr(code As UInt16) As String
        If ThisReplay.Matrix.CollectionOf_typeCompDescr.ContainsKey(CStr(code)) Then Return ThisReplay.Matrix.CollectionOf_typeCompDescr(CStr(code))
        Return Unknown
    End Function

    ''' <summary>
    ''' The vehicle that stands for a code whose own vehicle has no description; without a table of
    ''' such pairs there is none.
    ''' </summary>
    Public Function Получить_компенсирующий_vehicleType_по_коду_typeCompDescr(code As UInt16) As String
        Return Unknown
    End Function
End Class

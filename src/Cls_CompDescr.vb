''' <summary>
''' Links a vehicle's typeCompDescr code with its vehicleType name.
''' </summary>
Public Class Cls_CompDescr
    Public Property Unknown As String = "unknown"

    Public Function Получить_typeCompDescr_по_коду_vehicleType(vehicleType As String) As String
        Throw New NotImplementedException()
    End Function

    Public Function Получить_vehicleType_по_коду_typeCompDescr(code As UInt16) As String
        Throw New NotImplementedException()
    End Function

    Public Function Получить_компенсирующий_vehicleType_по_коду_typeCompDescr(code As UInt16) As String
        Throw New NotImplementedException()
    End Function
End Class

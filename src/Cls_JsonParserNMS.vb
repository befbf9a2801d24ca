''' <summary>
''' Turns JSON text into a ДжейсонОбъект.
''' </summary>
Public Class Cls_JsonParserNMS
    Public Function ParseJsonString(json As String) As ДжейсонОбъект
        Throw New NotImplementedException()
    End Function
End Class

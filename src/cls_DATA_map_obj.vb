''' <summary>
''' The objects of a map (bases, spawn points) for a gameplay, where the lookup tables give none.
''' </summary>
Public Class cls_DATA_map_obj
    Public Function ПолучитьСтрокуОбъектов(mapImage As String, gameplay As String) As String
        Throw New NotImplementedException()
    End Function
End Class

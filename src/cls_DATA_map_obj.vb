''' <summary>
''' The objects of a map (bases, spawn points) for a gameplay, where the lookup tables give none.
''' The program carries no such data, so there are no objects to give.
''' </summary>
Public Class cls_DATA_map_obj
    Public Function ПолучитьСтрокуОбъектов(mapImage As String, gameplay As String) As String
        Return ""
    End Function
End Class

''' <summary>
''' Text lookup table: element n is the text for pointer value n of the matching _keys table.
''' </summary>
Public Class Cls_Texts_Achievment_strings
    Public массивОписаний() As String = {}
End Class

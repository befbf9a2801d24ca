''' <summary>
''' Declares an empty class that holds no state and defines no behaviour.
''' </summary>
Public Class Cls_WR_GamerTags
End Class

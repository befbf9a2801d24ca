''' <summary>
''' Progress bar drawn in the game's style for the loading and indexing display of the collection
''' window. The window only creates it so far; the drawing comes with the loading code.
''' </summary>
Public Class cls_ProgressBarWG

End Class

''' <summary>
''' Pop-up of the collection window that shows the ∑ table. The collection window draws the table
''' into a bitmap, sets it as BackgroundImage and sizes the form to it.
''' </summary>
Public Class Frm_SummaryAndAverage

End Class

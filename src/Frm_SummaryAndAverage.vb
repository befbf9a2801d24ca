''' <summary>
''' Pop-up of the collection window that shows the ∑ table. The collection window draws the table
''' into a bitmap, sets it as BackgroundImage and sizes the form to it.
''' </summary>
Public Class Frm_SummaryAndAverage

    ''' <summary>
    ''' The window opens beside the mouse, where the ∑ button was clicked.
    ''' </summary>
    Private Sub Frm_SummaryAndAverage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Location = Cursor.Position + New Size(12, 12)
    End Sub

End Class

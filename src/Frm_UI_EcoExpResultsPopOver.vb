''' <summary>
''' The form's background is the picture returned by Cls_РисованиеИнтерфейса.ЭкономикуОпыт, rebuilt
''' on load and on each RePaint click. The previous image is disposed, and the client area is
''' resized to fit.
''' </summary>
Public Class Frm_UI_EcoExpResultsPopOver
    Private Sub Frm_UI_EcoExpResultsPopOver_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Paint()
    End Sub
    Private Sub Button_RePaint_Click(sender As Object, e As EventArgs) Handles Button_RePaint.Click
        Paint()
    End Sub
    Public Sub Paint()
        Dim drawing As New Cls_РисованиеИнтерфейса
        Dim oldImage As Image = BackgroundImage
        BackgroundImage = drawing.ЭкономикуОпыт()
        If oldImage IsNot Nothing AndAlso oldImage IsNot BackgroundImage Then oldImage.Dispose()
        ClientSize = BackgroundImage.Size
    End Sub
End Class

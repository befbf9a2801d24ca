Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    Private ReadOnly ЦветаРейтингов As New Cls_WR_StatisticsCalculator

    Private Sub АктивироватьКнопкуЗакрытия()
        Throw New NotImplementedException()
    End Sub

    Private Sub ВыбранДругойИгрок(battleId As String)
        Throw New NotImplementedException()
    End Sub

    Private Sub ЗафиксироватьКоординатыАнонимов()
        Throw New NotImplementedException()
    End Sub

    Private Sub ПерерисоватьКурсор_Союзники()
        Throw New NotImplementedException()
    End Sub

    Private Function СместитьБейдж(бейдж As Bitmap) As Bitmap
        Throw New NotImplementedException()
    End Function

    Private Function СместитьИконкуВзвода(иконка As Bitmap) As Bitmap
        Throw New NotImplementedException()
    End Function

    Private Function УместитьИмя_парсер2021(ник As String, клан As String, ширина As Integer, шрифт As Font) As String
        Throw New NotImplementedException()
    End Function

    Private Function SetWN8color(рейтинг As Integer) As Color
        Return ЦветаРейтингов.SetWN8color(рейтинг)
    End Function

    Private Function SetEFcolor(рейтинг As Integer) As Color
        Return ЦветаРейтингов.SetEFcolor(рейтинг)
    End Function

    Private Function SetWGRcolor(рейтинг As String) As Color
        Return ЦветаРейтингов.SetWGRcolor(рейтинг)
    End Function

    Private Function SetWINcolor(рейтинг As String) As Color
        Return ЦветаРейтингов.SetWINcolor(рейтинг)
    End Function
End Class

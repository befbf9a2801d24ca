''' <summary>
''' The routes of the replay's battle: the layer MapPrefs.СлойМаршрутовДляГлавнойФормы over the
''' map's background.
''' </summary>
Public Class Frm_UI_Routes

    ''' <summary>
    ''' Shows the routes layer of ThisReplay over its minimap.
    ''' </summary>
    Public Sub Показать()
        PictureBox_Routes.Image = New Cls_РисованиеИнтерфейса().ПолучитьМиникарту()
        Show()
        Activate()
    End Sub

End Class

''' <summary>
''' Stores display flags and two cached images, and rejects any economics image that is not wider
''' than 300 pixels.
''' </summary>
Public Class Cls_WR_UI_Prefs

    Public Property ПоказатьКнопкуДеталейБоя As Boolean = False
    Public Property ПоказатьКнопкуХроники As Boolean = False
    Public Property ПоказатьМиникартуНаФормеДеталей As Boolean = False
    Public Property РисоватьБоевуюЭффективностьПоСпискам As Boolean = False
    Public Property PopUpEconomicsReady As Boolean = False

    Private _PopUpEconomics As New Bitmap(10, 10)
    Public Property PopUpEconomics As Bitmap
        Get
            Return _PopUpEconomics
        End Get
        Set(Картинка As Bitmap)
            ' Nothing is ignored, so the getter keeps returning the 10x10 placeholder or the last
            ' accepted image.
            If Картинка Is Nothing Then Exit Property

            'Проверяем, картинка ли это
            If Картинка.Width > 300 Then
                _PopUpEconomics = Картинка
                ' Only this setter raises the flag, and nothing in this class clears it.
                PopUpEconomicsReady = True
            End If
        End Set
    End Property

    Public Property ВысотаБоевойЭффективности As Integer = 0
    Public Property КартинкаСмедалями As New System.Drawing.Bitmap(1, 1)
End Class

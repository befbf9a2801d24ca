''' <summary>
''' The legend of the colours the client paths window gives its clients.
''' </summary>
Public Class frm_UI_ColorLegend
End Class
